// Stand-in for the host API: Esprit.RuledFeatures, the document's RuledFeature objects (a live view over its
// graphics collection).
namespace Esprit
{
    public partial class RuledFeatures : GraphicObjectView<RuledFeature>
    {
        public RuledFeatures(Document document) : base(document) { }
    }
}
