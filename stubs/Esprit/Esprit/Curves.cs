// Stand-in for the host API: Esprit.Curves, the document's Curve objects (a live view over its
// graphics collection).
namespace Esprit
{
    public partial class Curves : GraphicObjectView<Curve>
    {
        public Curves(Document document) : base(document) { }
    }
}
