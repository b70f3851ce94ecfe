// Stand-in for the host API: font styles. Both spellings the files use share one value.
namespace EspritConstants
{
    public enum espFontStyle
    {
        espFontStyleNormal = 0,
        espNormal = 0,
        espFontStyleItalic = 1,
        espItalic = 1,
    }
}
