// Stand-in for the host API: EspritSolids.ISolidVertex (a host interface).
using System;
using System.Collections.Generic;

namespace EspritSolids
{
    public partial interface ISolidVertex : ISolidEntity
    {
        SolidBody SolidBody { get; }

        ISolidEdges SolidEdges { get; }

        object Geometry { get; }
    }
}
