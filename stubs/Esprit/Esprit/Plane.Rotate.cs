// Stand-in for the host API: turning a plane's axes about its own U, V and W axes (origin kept).
using System;

namespace Esprit
{
    public partial class Plane
    {
        /// <summary>
        /// Turns the axes by angleU about U, then angleV about V, then angleW about W (radians,
        /// counter-clockwise looking down the axis). A quarter turn about W takes U to V.
        /// </summary>
        public void RotateUVW(double angleU, double angleV, double angleW)
        {
            if (angleU != 0) Turn(angleU, AxisV, AxisW, (a, b) => { AxisV = a; AxisW = b; });
            if (angleV != 0) Turn(angleV, AxisW, AxisU, (a, b) => { AxisW = a; AxisU = b; });
            if (angleW != 0) Turn(angleW, AxisU, AxisV, (a, b) => { AxisU = a; AxisV = b; });
        }

        private double[] AxisU { get => new[] { Ux, Uy, Uz }; set { Ux = value[0]; Uy = value[1]; Uz = value[2]; } }
        private double[] AxisV { get => new[] { Vx, Vy, Vz }; set { Vx = value[0]; Vy = value[1]; Vz = value[2]; } }
        private double[] AxisW { get => new[] { Wx, Wy, Wz }; set { Wx = value[0]; Wy = value[1]; Wz = value[2]; } }

        /// <summary>Turns the pair (a, b) by angle in their own plane: a' = a cos + b sin, b' = b cos - a sin.</summary>
        private static void Turn(double angle, double[] a, double[] b, Action<double[], double[]> set)
        {
            double c = Math.Cos(angle), s = Math.Sin(angle);
            var a2 = new double[3];
            var b2 = new double[3];
            for (int i = 0; i < 3; i++)
            {
                a2[i] = Clean(a[i] * c + b[i] * s);
                b2[i] = Clean(b[i] * c - a[i] * s);
            }
            set(a2, b2);
        }

        /// <summary>Drops the rounding residue of cos/sin of quarter turns (6.1e-17 -> 0).</summary>
        private static double Clean(double value) => Math.Abs(value) < 1e-15 ? 0 : value;
    }
}
