// Stand-in for the host API: EspritConstants.espFeatureType (a host enumeration).
using System;
using System.Collections.Generic;

namespace EspritConstants
{
    public enum espFeatureType
    {
        espFeatureTypeUnknown = 0,
        espFeatureTypeMill = 1,
        espFeatureTypeTurn = 2,
    }
}
