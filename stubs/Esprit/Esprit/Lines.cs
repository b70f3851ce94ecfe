// Stand-in for the host API: Esprit.Lines, the document's Line objects (a live view over its
// graphics collection).
namespace Esprit
{
    public partial class Lines : GraphicObjectView<Line>
    {
        public Lines(Document document) : base(document) { }
    }
}
