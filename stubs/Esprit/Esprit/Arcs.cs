// Stand-in for the host API: Esprit.Arcs, the document's Arc objects (a live view over its
// graphics collection).
namespace Esprit
{
    public partial class Arcs : GraphicObjectView<Arc>
    {
        public Arcs(Document document) : base(document) { }
    }
}
