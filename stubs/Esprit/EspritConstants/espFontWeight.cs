// Stand-in for the host API: font weights. Both spellings the files use share one value.
namespace EspritConstants
{
    public enum espFontWeight
    {
        espFontWeightNormal = 400,
        espNormal = 400,
        espFontWeightBold = 700,
        espBold = 700,
    }
}
