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
        espBulgarian = 6,
        espChinesePrc = 7,
        espChineseTaiwan = 8,
        espCzech = 9,
        espHungarian = 10,
        espKorean = 11,
        espPolish = 12,
        espPortugueseBrazil = 13,
        espRussian = 14,
        espSwedish = 15,
        espTurkish = 16,
        espDutchNetherlands = 17,
    }
}
