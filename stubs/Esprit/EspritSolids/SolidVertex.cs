// Stand-in for the host API: EspritSolids.SolidVertex (a host object).
using System;
using System.Collections.Generic;

namespace EspritSolids
{
    public partial class SolidVertex : SolidEntity, ISolidVertex
    {
        public SolidVertex() { Type = SolidEntityType.igSolidVertex; }

        public SolidBody SolidBody { get; set; }

        public ISolidEdges SolidEdges { get; } = new SolidEdges();

        public object Geometry { get; set; }
    }
}
