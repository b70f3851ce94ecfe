// Stand-in for the host API: an unbounded line, a point on it and its direction.
using EspritConstants;

namespace Esprit
{
    public partial class Line
    {
        public override espGraphicObjectType GraphicObjectType { get => espGraphicObjectType.espLine; set { } }

        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }
        public double Ux { get; set; }
        public double Uy { get; set; }
        public double Uz { get; set; }
    }
}
