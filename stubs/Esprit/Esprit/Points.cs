// Stand-in for the host API: Esprit.Points, the document's Point objects (a live view over its
// graphics collection).
namespace Esprit
{
    public partial class Points : GraphicObjectView<Point>
    {
        public Points(Document document) : base(document) { }
    }
}
