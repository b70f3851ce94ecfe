// Stand-in for the host API: adding an arc.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class Arcs
    {
        public Arc Add(Point CenterPoint, double Radius, double StartAngle, double EndAngle) => Create(new Arc { X = CenterPoint.X, Y = CenterPoint.Y, Z = CenterPoint.Z, Radius = Radius, StartAngle = StartAngle, EndAngle = EndAngle });
    }
}
