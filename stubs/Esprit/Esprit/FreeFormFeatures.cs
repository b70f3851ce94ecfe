// Stand-in for the host API: Esprit.FreeFormFeatures, the document's FreeFormFeature objects (a live view over its
// graphics collection).
namespace Esprit
{
    public partial class FreeFormFeatures : GraphicObjectView<FreeFormFeature>
    {
        public FreeFormFeatures(Document document) : base(document) { }
    }
}
