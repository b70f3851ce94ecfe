// Stand-in for the host API: EspritSolids.SolidEdge (a host object).
using System;
using System.Collections.Generic;

namespace EspritSolids
{
    public partial class SolidEdge : SolidEntity, ISolidEdge
    {
        public SolidEdge() { Type = SolidEntityType.igSolidEdge; }

        public SolidBody SolidBody { get; set; }

        public ISolidFaces SolidFaces { get; } = new SolidFaces();

        public object EdgeGeometry { get; set; }

        /// <summary>The box of an edge is solid modelling: the points passed in stay as they are.</summary>
        public void Box(EspritGeometryBase.IComMatrix matrix, ref EspritGeometryBase.IComPoint minPoint, ref EspritGeometryBase.IComPoint maxPoint) { }
    }
}
