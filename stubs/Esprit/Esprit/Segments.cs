// Stand-in for the host API: Esprit.Segments, the document's Segment objects (a live view over its
// graphics collection).
namespace Esprit
{
    public partial class Segments : GraphicObjectView<Segment>
    {
        public Segments(Document document) : base(document) { }
    }
}
