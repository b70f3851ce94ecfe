// Stand-in for the host API: an arc's centre and radius.
using EspritConstants;

namespace Esprit
{
    public partial class Arc
    {
        public override espGraphicObjectType GraphicObjectType { get => espGraphicObjectType.espArc; set { } }

        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }
        public double Radius { get; set; }
    }
}
