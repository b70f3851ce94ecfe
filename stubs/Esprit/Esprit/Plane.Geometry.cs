// Stand-in for the host API: a plane's name, origin and its U, V and W axes.
using EspritConstants;

namespace Esprit
{
    public partial class Plane
    {
        public override espGraphicObjectType GraphicObjectType { get => espGraphicObjectType.espPlane; set { } }

        public string Name { get; set; } = "";
        public bool IsView { get; set; }
        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }
        public double Ux { get; set; } = 1;
        public double Uy { get; set; }
        public double Uz { get; set; }
        public double Vx { get; set; }
        public double Vy { get; set; } = 1;
        public double Vz { get; set; }
        public double Wx { get; set; }
        public double Wy { get; set; }
        public double Wz { get; set; } = 1;
    }
}
