// Stand-in for the host API: EspritConstants.espExtremityType (a host enumeration).
using System;
using System.Collections.Generic;

namespace EspritConstants
{
    public enum espExtremityType
    {
        espExtremityStart = 0,
        espEXTREMITYTYPESTART = 0,
        espExtremStart = 0,
        espExtremityEnd = 1,
        espEXTREMITYTYPEFINISH = 1,
        espExtremEnd = 1,
        espExtremityMiddle = 2,
    }
}
