// Stand-in for the host API: a geometry matrix (origin P and axes U, V, W; new: the world
// axes at the origin) and its inverse.
using System;
using EspritGeometryBase;

namespace EspritGeometry
{
    public partial class ComMatrix
    {
        public IComPoint P { get; set; } = new ComPoint(0, 0, 0);
        public IComVector U { get; set; } = new ComVector(1, 0, 0);
        public IComVector V { get; set; } = new ComVector(0, 1, 0);
        public IComVector W { get; set; } = new ComVector(0, 0, 1);

        /// <summary>The matrix that takes world coordinates back to this matrix's local ones.</summary>
        public IComMatrix Inverse()
        {
            // Columns U, V, W form the 3x3 part A; the inverse is A^-1 with origin -A^-1 P.
            double a = U.X, b = V.X, c = W.X, d = U.Y, e = V.Y, f = W.Y, g = U.Z, h = V.Z, i = W.Z;
            double det = a * (e * i - f * h) - b * (d * i - f * g) + c * (d * h - e * g);
            if (det == 0) throw new InvalidOperationException("The matrix has no inverse.");
            double[,] m =
            {
                { (e * i - f * h) / det, (c * h - b * i) / det, (b * f - c * e) / det },
                { (f * g - d * i) / det, (a * i - c * g) / det, (c * d - a * f) / det },
                { (d * h - e * g) / det, (b * g - a * h) / det, (a * e - b * d) / det },
            };
            var inverse = new ComMatrixClass();
            inverse.U = new ComVector(m[0, 0], m[1, 0], m[2, 0]);
            inverse.V = new ComVector(m[0, 1], m[1, 1], m[2, 1]);
            inverse.W = new ComVector(m[0, 2], m[1, 2], m[2, 2]);
            inverse.P = new ComPoint(
                -(m[0, 0] * P.X + m[0, 1] * P.Y + m[0, 2] * P.Z),
                -(m[1, 0] * P.X + m[1, 1] * P.Y + m[1, 2] * P.Z),
                -(m[2, 0] * P.X + m[2, 1] * P.Y + m[2, 2] * P.Z));
            return inverse;
        }

        public override ComGeoBase Clone()
        {
            var copy = new ComMatrixClass();
            copy.P = new ComPoint(P.X, P.Y, P.Z);
            copy.U = new ComVector(U.X, U.Y, U.Z);
            copy.V = new ComVector(V.X, V.Y, V.Z);
            copy.W = new ComVector(W.X, W.Y, W.Z);
            return copy;
        }
    }
}
