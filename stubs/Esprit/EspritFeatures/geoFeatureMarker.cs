// Stand-in for the host API: EspritFeatures.geoFeatureMarker (a host enumeration).
using System;
using System.Collections.Generic;

namespace EspritFeatures
{
    public enum geoFeatureMarker
    {
        geoFEATUREMARKERNONE = 0,
        geoFEATUREMARKERCONTOURSTART = 1,
        geoFEATUREMARKERCLOSINGCONTOUR = 2,
        geoFEATUREMARKERRULEDSTART = 3,
    }
}
