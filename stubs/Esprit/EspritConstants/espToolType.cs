// Stand-in for the host API: the tool styles. The files test ranges: 1-14 are milling tools,
// 15-19 and 21-24 turning tools; 27 is the additive tool. Members are the ones the files name.
namespace EspritConstants
{
    public enum espToolType
    {
        espToolRotational = 25,
        espToolNonRotational = 26,
        espToolAdditive = 27,
        espToolCrownMill = 28,
        espToolJockeyHobMill = 29,
        espToolCustomMillingCutter = 30,
    }
}
