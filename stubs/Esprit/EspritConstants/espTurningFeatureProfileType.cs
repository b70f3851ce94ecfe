// Stand-in for the host API: EspritConstants.espTurningFeatureProfileType (a host enumeration).
using System;
using System.Collections.Generic;

namespace EspritConstants
{
    public enum espTurningFeatureProfileType
    {
        espTurningFeatureChainProfile = 0,
        espTurningFeatureChainGroove = 1,
    }
}
