// Stand-in for the host API: a feature geometry object's total length (of its curve elements).
namespace EspritFeatures
{
    public partial class ComFeature
    {
        public double Length
        {
            get
            {
                double sum = 0;
                foreach (var element in _elements)
                    if (element.ElementObject is EspritGeometryBase.IComCurve curve) sum += curve.Length;
                return sum;
            }
        }
    }
}
