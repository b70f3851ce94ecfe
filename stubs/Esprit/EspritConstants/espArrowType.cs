// Stand-in for the host API: EspritConstants.espArrowType (a host enumeration).
using System;
using System.Collections.Generic;

namespace EspritConstants
{
    public enum espArrowType
    {
        espArrowNone = 0,
    }
}
