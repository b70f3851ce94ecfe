// Stand-in for the host API: EspritConstants.espTurningProfileType (a host enumeration).
using System;
using System.Collections.Generic;

namespace EspritConstants
{
    public enum espTurningProfileType
    {
        espTurningProfileOD = 0,
    }
}
