// Stand-in for the host API: EspritFeatures.IComFeatureElement (a host interface), one element
// of a feature geometry object and its geometry.
namespace EspritFeatures
{
    public partial interface IComFeatureElement
    {
        object ElementObject { get; set; }
    }
}
