// Stand-in for the host API: whether a point lies on bounded geometry (nearest point found along the element).
using System;
using System.Collections.Generic;
using EspritConstants;

namespace EspritGeometryBase
{
    public partial class ComGeoBounded
    {
        /// <summary>True when the point is within Tolerance of the element; NearestPoint is the element's point nearest to it.</summary>
        public bool IsPointOn(IComPoint Point, double Tolerance, double Tolerance2, ref IComPoint NearestPoint)
        {
            double length = Length, best = 0, bestDistance = double.MaxValue;
            const int steps = 400;
            for (int i = 0; i <= steps; i++)
            {
                double d = length * i / steps;
                double dist = PointAlong(d).DistanceTo(Point);
                if (dist < bestDistance) { bestDistance = dist; best = d; }
            }
            double lo = Math.Max(0, best - length / steps), hi = Math.Min(length, best + length / steps);
            for (int i = 0; i < 60; i++)
            {
                double m1 = lo + (hi - lo) / 3, m2 = hi - (hi - lo) / 3;
                if (PointAlong(m1).DistanceTo(Point) < PointAlong(m2).DistanceTo(Point)) hi = m2; else lo = m1;
            }
            NearestPoint = PointAlong((lo + hi) / 2);
            return NearestPoint.DistanceTo(Point) <= Math.Max(Tolerance, 1e-12);
        }
    
        public bool IsPointOn(IComPoint Point, double Tolerance, double Tolerance2)
        {
            IComPoint nearest = null;
            return IsPointOn(Point, Tolerance, Tolerance2, ref nearest);
        }
    }
}
