// Stand-in for the host API: the manipulations every geometry object offers. Each is an affine
// map built as a matrix and applied through Transform, on the object or on a copy.
using System;
using EspritGeometry;

namespace EspritGeometryBase
{
    public partial class ComGeoBase : IManipulation
    {
        public virtual object ManipulateByMatrix(IComMatrix Matrix, bool Copy)
        {
            var target = Copy ? Clone() : this;
            target.Transform(Matrix);
            return target;
        }

        public object Mirror(IComMatrix Matrix, bool Copy) => ManipulateByMatrix(Matrix, Copy);

        public object Rotate(IComLine Axis, double Angle, bool Copy) => ManipulateByMatrix(RotationMatrix(Axis, Angle), Copy);

        public object Scale(IComPoint Center, double Factor, bool Copy) => ManipulateByMatrix(ScaleMatrix(Center, Factor, Factor, Factor), Copy);

        /// <summary>Scales about Center by a factor for each axis; always on the object itself.</summary>
        public object ScaleXYZ(IComPoint Center, double FactorX, double FactorY, double FactorZ) =>
            ManipulateByMatrix(ScaleMatrix(Center, FactorX, FactorY, FactorZ), false);

        public object SymmetryByLine(IComLine Line, bool Copy) => ManipulateByMatrix(RotationMatrix(Line, Math.PI), Copy);

        public object SymmetryByPoint(IComPoint Point, bool Copy) => ManipulateByMatrix(ScaleMatrix(Point, -1, -1, -1), Copy);

        public object Translate(IComVector Vector, bool Copy) =>
            ManipulateByMatrix(Affine(new double[] { 1, 0, 0, 0, 1, 0, 0, 0, 1 }, Vector.X, Vector.Y, Vector.Z), Copy);

        public object ProjectW(IComMatrix Matrix)
        {
            // x' = x - ((x - P).n / (W.n)) W, with n = U x V, the normal of the UV plane.
            var u = Matrix.U; var v = Matrix.V; var w = Matrix.W; var p = Matrix.P;
            double nx = u.Y * v.Z - u.Z * v.Y, ny = u.Z * v.X - u.X * v.Z, nz = u.X * v.Y - u.Y * v.X;
            double wn = w.X * nx + w.Y * ny + w.Z * nz;
            if (Math.Abs(wn) < 1e-12) throw new InvalidOperationException("W is parallel to the projection plane.");
            double[] wv = { w.X, w.Y, w.Z }, n = { nx, ny, nz };
            var a = new double[9];
            for (int r = 0; r < 3; r++)
                for (int c = 0; c < 3; c++)
                    a[r * 3 + c] = (r == c ? 1 : 0) - wv[r] * n[c] / wn;
            double k = (p.X * nx + p.Y * ny + p.Z * nz) / wn;
            return ManipulateByMatrix(Affine(a, k * w.X, k * w.Y, k * w.Z), true);
        }

        /// <summary>Rodrigues' turn about the line through Axis.Point along Axis.Vector.</summary>
        private static IComMatrix RotationMatrix(IComLine axis, double angle)
        {
            var d = axis.Vector;
            double length = Math.Sqrt(d.X * d.X + d.Y * d.Y + d.Z * d.Z);
            if (length == 0) throw new ArgumentException("The axis has no direction.");
            double x = d.X / length, y = d.Y / length, z = d.Z / length;
            double c = Math.Cos(angle), s = Math.Sin(angle), t = 1 - c;
            double[] a =
            {
                t * x * x + c,     t * x * y - s * z, t * x * z + s * y,
                t * x * y + s * z, t * y * y + c,     t * y * z - s * x,
                t * x * z - s * y, t * y * z + s * x, t * z * z + c,
            };
            var p = axis.Point;
            // The origin term keeps the axis point fixed: P = p - A p.
            return Affine(a,
                p.X - (a[0] * p.X + a[1] * p.Y + a[2] * p.Z),
                p.Y - (a[3] * p.X + a[4] * p.Y + a[5] * p.Z),
                p.Z - (a[6] * p.X + a[7] * p.Y + a[8] * p.Z));
        }

        private static IComMatrix ScaleMatrix(IComPoint center, double fx, double fy, double fz) =>
            Affine(new[] { fx, 0, 0, 0, fy, 0, 0, 0, fz }, center.X * (1 - fx), center.Y * (1 - fy), center.Z * (1 - fz));

        /// <summary>The matrix x' = A x + P, with A given row by row (its columns are U, V, W).</summary>
        private static IComMatrix Affine(double[] a, double px, double py, double pz)
        {
            var m = new ComMatrixClass();
            m.U = new ComVector(Clean(a[0]), Clean(a[3]), Clean(a[6]));
            m.V = new ComVector(Clean(a[1]), Clean(a[4]), Clean(a[7]));
            m.W = new ComVector(Clean(a[2]), Clean(a[5]), Clean(a[8]));
            m.P = new ComPoint(Clean(px), Clean(py), Clean(pz));
            return m;
        }

        /// <summary>Drops the rounding residue of cos/sin of quarter and half turns.</summary>
        private static double Clean(double value) => Math.Abs(value) < 1e-15 ? 0 : value;
    }
}
