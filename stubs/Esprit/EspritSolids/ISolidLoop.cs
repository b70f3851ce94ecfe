// Stand-in for the host API: EspritSolids.ISolidLoop (a host interface).
using System;
using System.Collections.Generic;

namespace EspritSolids
{
    public partial interface ISolidLoop : ISolidEntity
    {
        SolidBody SolidBody { get; }

        ISolidEdges SolidEdges { get; }

        SolidFace SolidFace { get; }

        ISolidFaces AdjacentSolidFaces();
    }
}
