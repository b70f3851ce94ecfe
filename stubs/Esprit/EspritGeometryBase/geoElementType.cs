// Stand-in for the host API: the kinds of geometry elements. Several spellings of one member, as
// the files use them, share one value.
namespace EspritGeometryBase
{
    public enum geoElementType
    {
        geoUnknown = 0,
        geoPoint = 1,
        geoElementPoint = 1,
        geoCOMPOINT = 1,
        geoSegment = 2,
        geoElementSegment = 2,
        geoArc = 3,
        geoElementArc = 3,
        geoCircle = 4,
        geoLine = 5,
        geoVector = 6,
        geoEllipse = 7,
        geoEllipseArc = 8,
        geoElementEllipseArc = 8,
        geoComplexArc = 9,
        geoElementToruscomplexarc = 9,
        geoCurve = 10,
        geoFeature = 11,
        geoFeatureElement = 12,
    }
}
