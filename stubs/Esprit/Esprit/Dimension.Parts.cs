// Stand-in for the host API: a dimension's parts: its arrow type, the segments drawn as it,
// the objects its arrows point at and its text notes.
using EspritConstants;

namespace Esprit
{
    public partial class Dimension
    {
        public override espAnnotationType AnnotationType { get => espAnnotationType.espADimension; set { } }

        public espArrowType ArrowType { get; set; }

        public EspritCollection<GraphicObject> AnnotationSegments { get; } = new EspritCollection<GraphicObject>();

        public EspritCollection<GraphicObject> ArrowedObjects { get; } = new EspritCollection<GraphicObject>();

        public Notes Notes { get; } = new Notes();
    }
}
