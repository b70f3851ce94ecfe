// Stand-in for the host API: adding a line.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class Lines
    {
        public Line Add(Point Point, double Ux, double Uy, double Uz) => Create(new Line { X = Point.X, Y = Point.Y, Z = Point.Z, Ux = Ux, Uy = Uy, Uz = Uz });
    }
}
