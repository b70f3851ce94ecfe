// Stand-in for the host API: the geometry of a feature element.
namespace EspritFeatures
{
    public partial class ComFeatureElement
    {
        public object ElementObject { get; set; }
    }
}
