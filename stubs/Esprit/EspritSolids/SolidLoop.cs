// Stand-in for the host API: EspritSolids.SolidLoop (a host object).
using System;
using System.Collections.Generic;

namespace EspritSolids
{
    public partial class SolidLoop : SolidEntity, ISolidLoop
    {
        public SolidLoop() { Type = SolidEntityType.igSolidLoop; }

        public SolidBody SolidBody { get; set; }

        public ISolidEdges SolidEdges { get; } = new SolidEdges();

        public SolidFace SolidFace { get; set; }

        /// <summary>The faces on the other side of the loop's edges.</summary>
        public ISolidFaces AdjacentSolidFaces()
        {
            var faces = new SolidFaces();
            foreach (SolidEdge edge in SolidEdges)
                foreach (SolidFace face in edge.SolidFaces)
                    if (face != SolidFace && !System.Linq.Enumerable.Contains(faces, face)) faces.Add(face);
            return faces;
        }
    }
}
