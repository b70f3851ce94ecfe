// Stand-in for the host API: the kind of a geometry element (from its class).
using EspritGeometry;

namespace EspritGeometryBase
{
    public partial class ComGeoBase
    {
        public virtual geoElementType Type =>
            this is ComPoint ? geoElementType.geoPoint
            : this is ComSegment ? geoElementType.geoSegment
            : this is ComArc ? geoElementType.geoArc
            : this is ComCircle ? geoElementType.geoCircle
            : this is ComLine ? geoElementType.geoLine
            : this is ComVector ? geoElementType.geoVector
            : this is ComEllipseArc ? geoElementType.geoEllipseArc
            : this is ComEllipse ? geoElementType.geoEllipse
            : this is ComComplexArc ? geoElementType.geoComplexArc
            : this is ComCurve ? geoElementType.geoCurve
            : geoElementType.geoUnknown;
    }
}
