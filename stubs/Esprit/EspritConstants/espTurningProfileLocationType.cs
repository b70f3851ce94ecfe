// Stand-in for the host API: EspritConstants.espTurningProfileLocationType (a host enumeration).
using System;
using System.Collections.Generic;

namespace EspritConstants
{
    public enum espTurningProfileLocationType
    {
        espTurningProfileOnBasis = 0,
    }
}
