// Stand-in for the host API: part profiles (shadow, cross section) recognised from solids. That is
// recognition on solids, which only the real host does: the answers are empty.
namespace Esprit
{
    public partial class FeatureRecognition
    {
        public object CreatePartProfileShadow1(object Objects, Plane plane, EspritConstants.espGraphicObjectReturnType returnType) => new object[0];

        public object CreatePartProfileCrossSection1(object Objects, Plane plane, EspritConstants.espGraphicObjectReturnType returnType, bool keepSolids) => new object[0];
    }
}
