// Stand-in for the host API: Esprit.Circles, the document's Circle objects (a live view over its
// graphics collection).
namespace Esprit
{
    public partial class Circles : GraphicObjectView<Circle>
    {
        public Circles(Document document) : base(document) { }
    }
}
