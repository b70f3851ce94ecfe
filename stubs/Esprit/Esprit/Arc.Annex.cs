// Stand-in for the host API: an arc's start and end angles, its U/V/W axes and its points.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class Arc
    {
        public Point CenterPoint { get => new Point(X, Y, Z); set { X = value.X; Y = value.Y; Z = value.Z; } }

        public double StartAngle { get; set; }

        public double EndAngle { get; set; } = 2 * Math.PI;

        public double Ux { get; set; } = 1;

        public double Uy { get; set; }

        public double Uz { get; set; }

        public double Vx { get; set; }

        public double Vy { get; set; } = 1;

        public double Vz { get; set; }

        public double Wx { get; set; }

        public double Wy { get; set; }

        public double Wz { get; set; } = 1;

        public Point Extremity(espExtremityType Type) => PointAt(Type == espExtremityType.espExtremityStart ? StartAngle : Type == espExtremityType.espExtremityEnd ? EndAngle : (StartAngle + EndAngle) / 2);

        public double Length => Radius * Math.Abs(EndAngle - StartAngle);
    
        /// <summary>The point of the arc at an angle (from U towards V).</summary>
        public Point PointAt(double angle) => new Point(X + Radius * (Math.Cos(angle) * Ux + Math.Sin(angle) * Vx), Y + Radius * (Math.Cos(angle) * Uy + Math.Sin(angle) * Vy), Z + Radius * (Math.Cos(angle) * Uz + Math.Sin(angle) * Vz));
    
        /// <summary>The arc's direction around W (clockwise: -1, counterclockwise: 1, the espClockDirection numbers the files compute with).</summary>
        public espClockDirection Direction { get; set; } = espClockDirection.espCounterClockwise;
    }
}
