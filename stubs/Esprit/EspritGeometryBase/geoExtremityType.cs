// Stand-in for the host API: EspritGeometryBase.geoExtremityType (a host enumeration).
// Several spellings of one member, as the files use them, share one value.
using System;
using System.Collections.Generic;

namespace EspritGeometryBase
{
    public enum geoExtremityType
    {
        geoStartPoint = 0,
        geoStartExtremity = 0,
        geoEndPoint = 1,
        geoEndExtremity = 1,
    }
}
