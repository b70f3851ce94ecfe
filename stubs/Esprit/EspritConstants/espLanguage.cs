// Stand-in for the host API: the host's user-interface languages.
namespace EspritConstants
{
    public enum espLanguage
    {
        espEnglish = 0,
        espFrench = 1,
        espGerman = 2,
        espItalian = 3,
        espSpanish = 4,
        espJapanese = 5,
    }
}
