// Stand-in for the host API: what a feature geometry object offers as an interface.
namespace EspritFeatures
{
    public partial interface IComFeature
    {
        int Count { get; }

        ComFeatureElement this[int Index] { get; }
    }
}
