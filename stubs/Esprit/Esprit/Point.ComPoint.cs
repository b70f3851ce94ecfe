// Stand-in for the host API: a document point also answers as a geometry point (IComPoint), as the
// files cast feature points to IComPoint. The geometry is done by an EspritGeometry.ComPoint.
using EspritGeometryBase;

namespace Esprit
{
    public partial class Point : IComPoint
    {
        private EspritGeometry.ComPoint AsComPoint() => new EspritGeometry.ComPoint(X, Y, Z);

        void IComPoint.SetXyz(double x, double y, double z) { X = x; Y = y; Z = z; }

        void IComPoint.GetXyz(ref double x, ref double y, ref double z) { x = X; y = Y; z = Z; }

        bool IComPoint.IsSame(IComPoint point) => AsComPoint().IsSame(point);

        bool IComPoint.IsSameTolerance(IComPoint point, double tolerance) => AsComPoint().IsSameTolerance(point, tolerance);

        double IComPoint.DistanceTo(IComPoint point) => AsComPoint().DistanceTo(point);

        void IComPoint.AddVector(IComVector vector, double multiplier) { X += vector.X * multiplier; Y += vector.Y * multiplier; Z += vector.Z * multiplier; }

        void IComPoint.Transform(IComMatrix matrix) { var c = AsComPoint(); c.Transform(matrix); X = c.X; Y = c.Y; Z = c.Z; }

        ComGeoBase IComPoint.Clone() => AsComPoint();
    }
}
