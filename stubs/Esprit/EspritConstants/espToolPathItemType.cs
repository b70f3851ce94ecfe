// Stand-in for the host API: the kinds of tool path items. IsWrappedType takes the range
// espSmoothNURBS..espSmoothCycloid, so those two bound a block here.
namespace EspritConstants
{
    public enum espToolPathItemType
    {
        espStartPoint = 1,
        espEndPoint = 2,
        espRapid = 3,
        espRapidMove = 4,
        espRapidMoveWithRange = 5,
        espSegment = 6,
        espSegmentWithRange = 7,
        espHelix = 8,
        espThread = 9,
        espSetup = 10,
        espResume = 11,
        espTechnology = 12,
        espToolAssembly = 13,
        espccChangeRad = 14,
        espThreadingOption = 15,
        espOkToOptimize = 16,
        espOkToNotOptimize = 17,
        espOkToSmooth = 18,
        espOkToNotSmooth = 19,
        espSmoothNURBS = 20,
        espSmoothCycloid = 21,
    }
}
