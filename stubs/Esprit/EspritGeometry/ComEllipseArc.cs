// Stand-in for the host API: EspritGeometry.ComEllipseArc (a host object), part of an ellipse about CenterPoint.
using System;
using System.Collections.Generic;
using EspritGeometryBase;

namespace EspritGeometry
{
    public partial class ComEllipseArc : EspritGeometryBase.ComGeoBounded, EspritGeometryBase.IComCurve
    {
        public IComPoint CenterPoint { get; set; } = new ComPoint();
        public double MajorRadius { get; set; }
        public double MinorRadius { get; set; }
        public IComVector U { get; set; } = new ComVector(1, 0, 0);
        public IComVector V { get; set; } = new ComVector(0, 1, 0);

        /// <summary>
        /// Mean radius times parameter span, which equals the true arc length only when both radii
        /// are equal.
        /// </summary>
        public double Length => 0.5 * (MajorRadius + MinorRadius) * Math.Abs(EndValue - StartValue);
        public double DeltaZ { get; set; }
        public double StartParameter { get; set; }
        public double EndParameter { get; set; }

        protected override double StartValue => StartParameter;

        protected override double EndValue => EndParameter;

        protected override IComPoint PointAt(double t) =>
            new ComPoint(CenterPoint.X + MajorRadius * Math.Cos(t) * U.X + MinorRadius * Math.Sin(t) * V.X,
                         CenterPoint.Y + MajorRadius * Math.Cos(t) * U.Y + MinorRadius * Math.Sin(t) * V.Y,
                         CenterPoint.Z + MajorRadius * Math.Cos(t) * U.Z + MinorRadius * Math.Sin(t) * V.Z);
    }
}
