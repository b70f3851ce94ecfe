// Stand-in for the host API: EspritSolids.SolidEntityType (a host enumeration).
using System;
using System.Collections.Generic;

namespace EspritSolids
{
    public enum SolidEntityType
    {
        edtBody = 1,
        igSolidBody = 1,
        edtFace = 2,
        igSolidFace = 2,
        espSolidFace = 2,
        edtLoop = 3,
        igSolidLoop = 3,
        espSolidLoop = 3,
        edtEdge = 4,
        igSolidEdge = 4,
        espSolidEdge = 4,
        edtVertex = 5,
        igSolidVertex = 5,
        espSolidVertex = 5,
        edtFin = 6,
        igSolidFin = 6,
        espCylinder = 7,
    }
}
