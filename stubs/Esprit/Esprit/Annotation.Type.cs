// Stand-in for the host API: the kind of an annotation (text notes, dimension, leader, hatch).
using EspritConstants;

namespace Esprit
{
    public partial class Annotation
    {
        public virtual espAnnotationType AnnotationType { get; set; } = espAnnotationType.espAnnotationText;
    }
}
