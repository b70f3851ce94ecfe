// Stand-in for the host API: adding a curve to the document from curve geometry (its points are
// sampled along the geometry).
namespace Esprit
{
    public partial class Curves
    {
        public Curve Add(EspritGeometryBase.IComCurve ComCurve)
        {
            var curve = new Curve();
            if (ComCurve is EspritGeometryBase.ComGeoBounded bounded)
            {
                double length = bounded.Length;
                for (int i = 0; i <= 16; i++)
                {
                    var p = bounded.PointAlong(length * i / 16);
                    curve.Points.Add(new Point(p.X, p.Y, p.Z));
                }
            }
            return Create(curve);
        }
    }
}
