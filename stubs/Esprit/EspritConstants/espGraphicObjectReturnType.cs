// Stand-in for the host API: EspritConstants.espGraphicObjectReturnType (what recognition returns).
namespace EspritConstants
{
    public enum espGraphicObjectReturnType
    {
        espGraphicObjectReturnParts = 0,
        espGraphicObjectReturnFeatures = 1,
        espFeatureChains = 2,
    }
}
