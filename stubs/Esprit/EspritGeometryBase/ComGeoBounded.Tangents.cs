// Stand-in for the host API: a bounded element's tangent at its snap points and the length
// along it to a point on it.
using System;

namespace EspritGeometryBase
{
    public partial class ComGeoBounded
    {
        /// <summary>The unit tangent at the start, middle or end of the element.</summary>
        public IComVector SnapTangent(geoSnapType snap) =>
            snap == geoSnapType.geoMiddle ? TangentAt((StartValue + EndValue) / 2)
            : TangentAt(snap == geoSnapType.geoEndExtremity ? EndValue : StartValue);

        /// <summary>The length along the element from its start to the element's point nearest the given point.</summary>
        public double LengthAlong(IComPoint Point)
        {
            IComPoint nearest = null;
            IsPointOn(Point, 0, 0, ref nearest);
            double length = Length, lo = 0, hi = length;
            for (int i = 0; i < 80; i++)
            {
                double m1 = lo + (hi - lo) / 3, m2 = hi - (hi - lo) / 3;
                if (PointAlong(m1).DistanceTo(nearest) < PointAlong(m2).DistanceTo(nearest)) hi = m2; else lo = m1;
            }
            return (lo + hi) / 2;
        }
    }
}
