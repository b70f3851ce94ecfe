// Stand-in for the host API: a draft conic feature geometry object as an interface.
namespace EspritFeatures
{
    public partial interface IComDraftConicFeature
    {
        double Depth { get; set; }

        double Draft { get; set; }

        ComFeatureElement Add(object Element);

        ComFeature CreateRuledFeature();
    }
}
