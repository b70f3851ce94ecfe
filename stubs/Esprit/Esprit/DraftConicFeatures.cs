// Stand-in for the host API: Esprit.DraftConicFeatures, the document's DraftConicFeature objects (a live view over its
// graphics collection).
namespace Esprit
{
    public partial class DraftConicFeatures : GraphicObjectView<DraftConicFeature>
    {
        public DraftConicFeatures(Document document) : base(document) { }
    }
}
