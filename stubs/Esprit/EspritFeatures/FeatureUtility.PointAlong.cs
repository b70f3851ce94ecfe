// Stand-in for the host API: the point at a length along a feature (through its elements).
namespace EspritFeatures
{
    public partial class FeatureUtility
    {
        public EspritGeometryBase.IComPoint PointAlong(object Feature, double LengthAlong)
        {
            double alongElement = 0;
            int index = ElementAlong(Feature, LengthAlong, ref alongElement);
            if (index == 0) return null;
            var element = ((ComFeature)Feature)[index].ElementObject as EspritGeometryBase.ComGeoBounded;
            return element?.PointAlong(alongElement);
        }
    }
}
