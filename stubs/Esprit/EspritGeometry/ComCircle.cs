// Stand-in for the host API: EspritGeometry.ComCircle (a host object), a full circle about CenterPoint in the plane of U and V.
using System;
using System.Collections.Generic;
using EspritGeometryBase;

namespace EspritGeometry
{
    public partial class ComCircle : EspritGeometryBase.ComGeoBounded, EspritGeometryBase.IComCircle, EspritGeometryBase.IComCurve
    {
        public IComPoint CenterPoint { get; set; } = new ComPoint();
        public double Radius { get; set; }
        public IComVector U { get; set; } = new ComVector(1, 0, 0);
        public IComVector V { get; set; } = new ComVector(0, 1, 0);

        protected override double EndValue => 2 * Math.PI;

        public double Length => 2 * Math.PI * Radius;

        protected override IComPoint PointAt(double t) =>
            new ComPoint(CenterPoint.X + Radius * (Math.Cos(t) * U.X + Math.Sin(t) * V.X),
                         CenterPoint.Y + Radius * (Math.Cos(t) * U.Y + Math.Sin(t) * V.Y),
                         CenterPoint.Z + Radius * (Math.Cos(t) * U.Z + Math.Sin(t) * V.Z));

        protected override IComVector TangentAt(double t) =>
            new ComVector(-Math.Sin(t) * U.X + Math.Cos(t) * V.X, -Math.Sin(t) * U.Y + Math.Cos(t) * V.Y, -Math.Sin(t) * U.Z + Math.Cos(t) * V.Z);
    }
}
