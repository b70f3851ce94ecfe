// Stand-in for the host API: a geometry vector and its arithmetic.
using System;
using EspritGeometryBase;

namespace EspritGeometry
{
    public partial class ComVector
    {
        public ComVector() { }

        public ComVector(double x, double y, double z) { X = x; Y = y; Z = z; }

        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }

        public double Length => Math.Sqrt(X * X + Y * Y + Z * Z);

        public void SetXyz(double X, double Y, double Z) { this.X = X; this.Y = Y; this.Z = Z; }

        public void GetXyz(ref double X, ref double Y, ref double Z) { X = this.X; Y = this.Y; Z = this.Z; }

        /// <summary>Makes the vector unit length; a zero vector is an error, as in the host.</summary>
        public void Normalize()
        {
            double length = Length;
            if (length == 0) throw new InvalidOperationException("Cannot normalize a zero vector.");
            X /= length; Y /= length; Z /= length;
        }

        public void Reverse() { X = -X; Y = -Y; Z = -Z; }

        public void Scale(double factor) { X *= factor; Y *= factor; Z *= factor; }

        public bool IsSame(IComVector vector) => IsSameTolerance(vector, 1e-6);

        public bool IsSameTolerance(IComVector vector, double tolerance) =>
            vector != null && Math.Abs(vector.X - X) <= tolerance && Math.Abs(vector.Y - Y) <= tolerance && Math.Abs(vector.Z - Z) <= tolerance;

        /// <summary>Local components of the matrix become world components: xU + yV + zW.</summary>
        public override void Transform(IComMatrix matrix)
        {
            double x = X, y = Y, z = Z;
            X = x * matrix.U.X + y * matrix.V.X + z * matrix.W.X;
            Y = x * matrix.U.Y + y * matrix.V.Y + z * matrix.W.Y;
            Z = x * matrix.U.Z + y * matrix.V.Z + z * matrix.W.Z;
        }
    }
}
