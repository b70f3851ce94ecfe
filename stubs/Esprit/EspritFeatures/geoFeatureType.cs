// Stand-in for the host API: EspritFeatures.geoFeatureType (a host enumeration).
using System;
using System.Collections.Generic;

namespace EspritFeatures
{
    public enum geoFeatureType
    {
        geoFEATURERULED = 1,
        geoFEATUREDRAFTCONIC = 2,
    }
}
