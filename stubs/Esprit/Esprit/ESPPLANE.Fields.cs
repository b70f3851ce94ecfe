// Stand-in for the host API: a plane as a structure: its origin and U, V and W axes.
namespace Esprit
{
    public partial struct ESPPLANE
    {
        public double X;
        public double Y;
        public double Z;
        public double Ux;
        public double Uy;
        public double Uz;
        public double Vx;
        public double Vy;
        public double Vz;
        public double Wx;
        public double Wy;
        public double Wz;
    }
}
