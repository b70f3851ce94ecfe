// Stand-in for the host API: EspritGeometry.ComSegment (a host object), a straight segment from StartPoint to EndPoint.
using System;
using System.Collections.Generic;
using EspritGeometryBase;

namespace EspritGeometry
{
    public partial class ComSegment : EspritGeometryBase.ComGeoBounded, EspritGeometryBase.IComSegment, EspritGeometryBase.IComCurve
    {
        public IComPoint StartPoint { get; set; } = new ComPoint();
        public IComPoint EndPoint { get; set; } = new ComPoint();

        public double Length => StartPoint.DistanceTo(EndPoint);

        public ComGeoBase Unbound() => new ComLineClass { Point = new ComPoint(StartPoint.X, StartPoint.Y, StartPoint.Z), Vector = TangentAt(0) };

        protected override IComPoint PointAt(double t) =>
            new ComPoint(StartPoint.X + t * (EndPoint.X - StartPoint.X), StartPoint.Y + t * (EndPoint.Y - StartPoint.Y), StartPoint.Z + t * (EndPoint.Z - StartPoint.Z));

        protected override IComVector TangentAt(double t)
        {
            var v = new ComVector(EndPoint.X - StartPoint.X, EndPoint.Y - StartPoint.Y, EndPoint.Z - StartPoint.Z);
            if (v.Length > 0) v.Normalize();
            return v;
        }

        public override ComGeoBase Clone() => new ComSegmentClass { StartPoint = new ComPoint(StartPoint.X, StartPoint.Y, StartPoint.Z), EndPoint = new ComPoint(EndPoint.X, EndPoint.Y, EndPoint.Z) };
    }
}
