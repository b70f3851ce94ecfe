// Stand-in for the host API: a document object is also a geometry object of the host, as its
// callers cast it (003's GeometryUtilities.TryGetIntersections passes two document objects as
// EspritGeometryBase.ComGeoBase to GeoUtility.Intersect).
namespace Esprit
{
    public partial class GraphicObject : EspritGeometryBase.ComGeoBase
    {
    }
}
