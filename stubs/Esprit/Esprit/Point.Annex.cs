// Stand-in for the host API: a point compared with another.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class Point
    {
        public bool IsSamePoint(Point Point, double Tolerance = 1e-6) => Point != null && Math.Abs(Point.X - X) <= Tolerance && Math.Abs(Point.Y - Y) <= Tolerance && Math.Abs(Point.Z - Z) <= Tolerance;
    }
}
