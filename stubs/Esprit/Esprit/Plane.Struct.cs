// Stand-in for the host API: a plane read as the structure ESPPLANE (origin and axes).
namespace Esprit
{
    public partial class Plane
    {
        public static implicit operator ESPPLANE(Plane plane) => plane == null ? new ESPPLANE() : new ESPPLANE
        {
            X = plane.X, Y = plane.Y, Z = plane.Z,
            Ux = plane.Ux, Uy = plane.Uy, Uz = plane.Uz,
            Vx = plane.Vx, Vy = plane.Vy, Vz = plane.Vz,
            Wx = plane.Wx, Wy = plane.Wy, Wz = plane.Wz,
        };
    }
}
