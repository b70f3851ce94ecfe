// Stand-in for the host API: a circle's centre, radius and U/V/W axes.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class Circle
    {
        public override espGraphicObjectType GraphicObjectType { get => espGraphicObjectType.espCircle; set { } }

        public double X { get; set; }

        public double Y { get; set; }

        public double Z { get; set; }

        public double Radius { get; set; }

        public Point CenterPoint { get => new Point(X, Y, Z); set { X = value.X; Y = value.Y; Z = value.Z; } }

        public double Ux { get; set; } = 1;

        public double Uy { get; set; }

        public double Uz { get; set; }

        public double Vx { get; set; }

        public double Vy { get; set; } = 1;

        public double Vz { get; set; }

        public double Wx { get; set; }

        public double Wy { get; set; }

        public double Wz { get; set; } = 1;
    }
}
