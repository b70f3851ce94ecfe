// Stand-in for the host API: a point's coordinates.
using EspritConstants;

namespace Esprit
{
    public partial class Point
    {
        public Point() { }

        public Point(double x, double y, double z) { X = x; Y = y; Z = z; }

        public override espGraphicObjectType GraphicObjectType { get => espGraphicObjectType.espPoint; set { } }

        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }
    }
}
