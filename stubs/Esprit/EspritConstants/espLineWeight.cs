// Stand-in for the host API: EspritConstants.espLineWeight (a host enumeration).
using System;
using System.Collections.Generic;

namespace EspritConstants
{
    public enum espLineWeight
    {
        espWeightNone = 0,
    }
}
