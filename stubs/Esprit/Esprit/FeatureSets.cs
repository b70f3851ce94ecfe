// Stand-in for the host API: Esprit.FeatureSets, the document's FeatureSet objects (a live view over its
// graphics collection).
namespace Esprit
{
    public partial class FeatureSets : GraphicObjectView<FeatureSet>
    {
        public FeatureSets(Document document) : base(document) { }
    }
}
