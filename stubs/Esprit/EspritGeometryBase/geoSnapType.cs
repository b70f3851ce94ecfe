// Stand-in for the host API: EspritGeometryBase.geoSnapType (a host enumeration).
// Several spellings of one member, as the files use them, share one value.
using System;
using System.Collections.Generic;

namespace EspritGeometryBase
{
    public enum geoSnapType
    {
        geoStartPoint = 0,
        geoStartExtremity = 0,
        geoEndPoint = 1,
        geoEndExtremity = 1,
        geoMiddle = 2,
    }
}
