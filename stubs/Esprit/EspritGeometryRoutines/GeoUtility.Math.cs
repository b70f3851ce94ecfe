// Stand-in for the host API: the geometry routines (products of vectors, arcs and circles
// through three points, intersections).
using System;
using System.Collections.Generic;
using EspritGeometry;
using EspritGeometryBase;

namespace EspritGeometryRoutines
{
    public partial class GeoUtility
    {
        public IComVector CrossProduct(IComVector U, IComVector V) =>
            new ComVectorClass { X = U.Y * V.Z - U.Z * V.Y, Y = U.Z * V.X - U.X * V.Z, Z = U.X * V.Y - U.Y * V.X };

        public double DotProduct(IComVector U, IComVector V) => U.X * V.X + U.Y * V.Y + U.Z * V.Z;

        /// <summary>The arc from point1 through point2 to point3 (the element arguments are not used here).</summary>
        public ComGeoBase Arc3(IComPoint point1, object element1, IComPoint point2, object element2, IComPoint point3, object element3)
        {
            var circle = (ComCircle)Circle3(point1, element1, point2, element2, point3, element3);
            double rel2 = Turn(AngleOf(circle, point2) - AngleOf(circle, point1)), rel3 = Turn(AngleOf(circle, point3) - AngleOf(circle, point1));
            if (rel2 > rel3) circle.V.Reverse();
            var arc = new ComArcClass { CenterPoint = circle.CenterPoint, Radius = circle.Radius, U = circle.U, V = circle.V };
            arc.StartAngle = AngleOf(circle, point1);
            arc.EndAngle = arc.StartAngle + Turn(AngleOf(circle, point3) - arc.StartAngle);
            return arc;
        }

        /// <summary>The circle through three points (the element arguments are not used here).</summary>
        public ComGeoBase Circle3(IComPoint point1, object element1, IComPoint point2, object element2, IComPoint point3, object element3)
        {
            var a = new ComVector(point2.X - point1.X, point2.Y - point1.Y, point2.Z - point1.Z);
            var b = new ComVector(point3.X - point1.X, point3.Y - point1.Y, point3.Z - point1.Z);
            var n = (ComVector)CrossProduct(a, b);
            double n2 = DotProduct(n, n);
            if (n2 == 0) throw new ArgumentException("The points are on one line.");
            var t1 = (ComVector)CrossProduct(n, a);
            var t2 = (ComVector)CrossProduct(b, n);
            double fa = DotProduct(b, b) / (2 * n2), fb = DotProduct(a, a) / (2 * n2);
            var c = new ComPointClass { X = point1.X + fa * t1.X + fb * t2.X, Y = point1.Y + fa * t1.Y + fb * t2.Y, Z = point1.Z + fa * t1.Z + fb * t2.Z };
            n.Normalize();
            var u = new ComVectorClass { X = point1.X - c.X, Y = point1.Y - c.Y, Z = point1.Z - c.Z };
            double radius = u.Length;
            u.Normalize();
            var v = (ComVector)CrossProduct(n, u);
            return new ComCircleClass { CenterPoint = c, Radius = radius, U = u, V = v };
        }

        private static double Turn(double angle) => ((angle % (2 * Math.PI)) + 2 * Math.PI) % (2 * Math.PI);

        private double AngleOf(ComCircle circle, IComPoint point)
        {
            var d = new ComVector(point.X - circle.CenterPoint.X, point.Y - circle.CenterPoint.Y, point.Z - circle.CenterPoint.Z);
            double angle = Math.Atan2(DotProduct(d, circle.V), DotProduct(d, circle.U));
            return angle < 0 ? angle + 2 * Math.PI : angle;
        }

        /// <summary>The points where two elements meet; the stand-in intersects segments and unbounded lines
        /// (geometry elements or document objects); other kinds (surfaces, solids) meet nothing here.</summary>
        public object Intersect(object element1, object element2)
        {
            var result = new List<ComPoint>();
            if (Ray(element1, out var p1, out var d1, out bool b1) && Ray(element2, out var p2, out var d2, out bool b2))
            {
                var w = new ComVector(p2.X - p1.X, p2.Y - p1.Y, p2.Z - p1.Z);
                var n = CrossProduct(d1, d2);
                double n2 = DotProduct(n, n);
                if (n2 > 1e-18)
                {
                    double s = DotProduct(CrossProduct(w, d2), n) / n2;
                    double t = DotProduct(CrossProduct(w, d1), n) / n2;
                    var q1 = new ComPointClass { X = p1.X + s * d1.X, Y = p1.Y + s * d1.Y, Z = p1.Z + s * d1.Z };
                    var q2 = new ComPoint(p2.X + t * d2.X, p2.Y + t * d2.Y, p2.Z + t * d2.Z);
                    bool inside = (!b1 || (s >= -1e-9 && s <= 1 + 1e-9)) && (!b2 || (t >= -1e-9 && t <= 1 + 1e-9));
                    if (inside && q1.DistanceTo(q2) < 1e-6) result.Add(q1);
                }
            }
            return result.ToArray();
        }

        private static bool Ray(object element, out IComPoint point, out IComVector direction, out bool bounded)
        {
            point = null; direction = null; bounded = false;
            if (element is IComSegment s)
            {
                point = s.StartPoint; bounded = true;
                direction = new ComVector(s.EndPoint.X - s.StartPoint.X, s.EndPoint.Y - s.StartPoint.Y, s.EndPoint.Z - s.StartPoint.Z);
                return true;
            }
            if (element is IComLine l) { point = l.Point; direction = l.Vector; return true; }
            // A document's segments and lines are geometry objects too.
            if (element is Esprit.Segment g)
            {
                point = new ComPoint(g.XStart, g.YStart, g.ZStart); bounded = true;
                direction = new ComVector(g.XEnd - g.XStart, g.YEnd - g.YStart, g.ZEnd - g.ZStart);
                return true;
            }
            if (element is Esprit.Line e) { point = new ComPoint(e.X, e.Y, e.Z); direction = new ComVector(e.Ux, e.Uy, e.Uz); return true; }
            return false;
        }
    }
}
