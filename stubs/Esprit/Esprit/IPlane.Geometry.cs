// Stand-in for the host API: a plane's origin and its U, V and W axes.
namespace Esprit
{
    public partial interface IPlane
    {
        double X { get; set; }
        double Y { get; set; }
        double Z { get; set; }
        double Ux { get; set; }
        double Uy { get; set; }
        double Uz { get; set; }
        double Vx { get; set; }
        double Vy { get; set; }
        double Vz { get; set; }
        double Wx { get; set; }
        double Wy { get; set; }
        double Wz { get; set; }
    }
}
