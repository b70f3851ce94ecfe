// Stand-in for the host API: a helix from its base point, start point, a point on its first turn,
// pitch and taper. Only the host computes the helix's shape: the stand-in answers an empty curve.
namespace Esprit
{
    public partial class Curves
    {
        public EspritGeometry.ComCurve Helix(Point BasePoint, Point StartPoint, Point MidPoint, double Pitch, double Taper)
            => new EspritGeometry.ComCurve();
    }
}
