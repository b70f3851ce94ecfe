// Stand-in for the host API: a feature element as IComFeatureElement.
namespace EspritFeatures
{
    public partial class ComFeatureElement : IComFeatureElement
    {
    }
}
