// Stand-in for the host API: a bounded geometry element (segment, arc, ...): its extremities,
// snap points and tangents, computed from its parametric form.
using System;
using EspritGeometry;

namespace EspritGeometryBase
{
    public partial class ComGeoBounded
    {
        /// <summary>The point at parameter t (between StartValue and EndValue).</summary>
        protected virtual IComPoint PointAt(double t) => new ComPoint();

        /// <summary>The unit tangent at parameter t.</summary>
        protected virtual IComVector TangentAt(double t) => new ComVector();

        protected virtual double StartValue => 0;

        protected virtual double EndValue => 1;

        public IComPoint ExtremityPoint(geoExtremityType extremity) =>
            PointAt(extremity == geoExtremityType.geoEndExtremity ? EndValue : StartValue);

        public IComVector ExtremityTangent(geoExtremityType extremity) =>
            TangentAt(extremity == geoExtremityType.geoEndExtremity ? EndValue : StartValue);

        public IComPoint SnapPoint(geoSnapType snap) =>
            snap == geoSnapType.geoMiddle ? PointAt((StartValue + EndValue) / 2)
            : PointAt(snap == geoSnapType.geoEndExtremity ? EndValue : StartValue);
    }
}
