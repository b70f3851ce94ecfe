// Stand-in for the host API: Esprit.FeatureChains, the document's FeatureChain objects (a live view over its
// graphics collection).
namespace Esprit
{
    public partial class FeatureChains : GraphicObjectView<FeatureChain>
    {
        public FeatureChains(Document document) : base(document) { }
    }
}
