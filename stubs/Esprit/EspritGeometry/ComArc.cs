// Stand-in for the host API: EspritGeometry.ComArc (a host object), an arc about CenterPoint in the plane of U and V, angles in radians.
using System;
using System.Collections.Generic;
using EspritGeometryBase;

namespace EspritGeometry
{
    public partial class ComArc : EspritGeometryBase.ComGeoBounded, EspritGeometryBase.IComArc, EspritGeometryBase.IComCurve
    {
        public IComPoint CenterPoint { get; set; } = new ComPoint();
        public double Radius { get; set; }
        public IComVector U { get; set; } = new ComVector(1, 0, 0);
        public IComVector V { get; set; } = new ComVector(0, 1, 0);
        public double StartAngle { get; set; }
        public double EndAngle { get; set; }

        protected override double StartValue => StartAngle;

        protected override double EndValue => EndAngle;

        public double Length => Radius * Math.Abs(EndAngle - StartAngle);

        public ComGeoBase Unbound() => new ComCircleClass { CenterPoint = new ComPoint(CenterPoint.X, CenterPoint.Y, CenterPoint.Z), Radius = Radius, U = U, V = V };

        protected override IComPoint PointAt(double t) =>
            new ComPoint(CenterPoint.X + Radius * (Math.Cos(t) * U.X + Math.Sin(t) * V.X),
                         CenterPoint.Y + Radius * (Math.Cos(t) * U.Y + Math.Sin(t) * V.Y),
                         CenterPoint.Z + Radius * (Math.Cos(t) * U.Z + Math.Sin(t) * V.Z));

        protected override IComVector TangentAt(double t) =>
            new ComVector(-Math.Sin(t) * U.X + Math.Cos(t) * V.X, -Math.Sin(t) * U.Y + Math.Cos(t) * V.Y, -Math.Sin(t) * U.Z + Math.Cos(t) * V.Z);
    }
}
