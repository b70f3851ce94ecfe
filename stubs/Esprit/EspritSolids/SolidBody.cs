// Stand-in for the host API: EspritSolids.SolidBody (a host object).
using System;
using System.Collections.Generic;

namespace EspritSolids
{
    public partial class SolidBody : SolidEntity, ISolidBody
    {
        public SolidBody() { Type = SolidEntityType.igSolidBody; }

        public ISolidFaces SolidFaces { get; } = new SolidFaces();

        public ISolidLoops SolidLoops { get; } = new SolidLoops();

        public ISolidEdges SolidEdges { get; } = new SolidEdges();

        public ISolidVertices SolidVertices { get; } = new SolidVertices();

        public ISolidFins SolidFins { get; } = new SolidFins();

        /// <summary>The tag of the body's entity of that type and identity; throws when there is none.</summary>
        public int TagFromIdentity(SolidEntityType entityType, int identity)
        {
            System.Collections.Generic.IEnumerable<SolidEntity> all = new SolidEntity[] { this };
            all = System.Linq.Enumerable.Concat(all, System.Linq.Enumerable.Cast<SolidEntity>(SolidFaces));
            all = System.Linq.Enumerable.Concat(all, System.Linq.Enumerable.Cast<SolidEntity>(SolidLoops));
            all = System.Linq.Enumerable.Concat(all, System.Linq.Enumerable.Cast<SolidEntity>(SolidEdges));
            all = System.Linq.Enumerable.Concat(all, System.Linq.Enumerable.Cast<SolidEntity>(SolidVertices));
            all = System.Linq.Enumerable.Concat(all, System.Linq.Enumerable.Cast<SolidEntity>(SolidFins));
            foreach (var e in all)
                if (e.Type == entityType && e.Identity == identity) return e.Tag;
            throw new ArgumentException("No entity " + entityType + " " + identity);
        }

        /// <summary>The box of a body is solid modelling: the points passed in stay as they are.</summary>
        public void Box(EspritGeometryBase.IComMatrix matrix, ref EspritGeometryBase.IComPoint minPoint, ref EspritGeometryBase.IComPoint maxPoint) { }
    }
}
