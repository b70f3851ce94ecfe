// Stand-in for the host API: adding a point at coordinates.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class Points
    {
        public Point Add(double X, double Y, double Z) => Create(new Point(X, Y, Z));
    }
}
