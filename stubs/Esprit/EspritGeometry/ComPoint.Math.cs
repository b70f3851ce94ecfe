// Stand-in for the host API: a geometry point and its arithmetic.
using System;
using EspritGeometryBase;

namespace EspritGeometry
{
    public partial class ComPoint
    {
        public ComPoint() { }

        public ComPoint(double x, double y, double z) { X = x; Y = y; Z = z; }

        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }

        public void SetXyz(double X, double Y, double Z) { this.X = X; this.Y = Y; this.Z = Z; }

        public void GetXyz(ref double X, ref double Y, ref double Z) { X = this.X; Y = this.Y; Z = this.Z; }

        public bool IsSame(IComPoint point) => IsSameTolerance(point, 1e-6);

        public bool IsSameTolerance(IComPoint point, double tolerance) => point != null && DistanceTo(point) <= tolerance;

        public double DistanceTo(IComPoint point)
        {
            double dx = point.X - X, dy = point.Y - Y, dz = point.Z - Z;
            return Math.Sqrt(dx * dx + dy * dy + dz * dz);
        }

        public void AddVector(IComVector vector, double multiplier)
        {
            X += vector.X * multiplier; Y += vector.Y * multiplier; Z += vector.Z * multiplier;
        }

        /// <summary>Local coordinates of the matrix become world coordinates: P + xU + yV + zW.</summary>
        public override void Transform(IComMatrix matrix)
        {
            double x = X, y = Y, z = Z;
            X = matrix.P.X + x * matrix.U.X + y * matrix.V.X + z * matrix.W.X;
            Y = matrix.P.Y + x * matrix.U.Y + y * matrix.V.Y + z * matrix.W.Y;
            Z = matrix.P.Z + x * matrix.U.Z + y * matrix.V.Z + z * matrix.W.Z;
        }
    }
}
