// Stand-in for the host API: EspritConstants.espLineType (a host enumeration).
using System;
using System.Collections.Generic;

namespace EspritConstants
{
    public enum espLineType
    {
        espLineTypeNormal = 0,
    }
}
