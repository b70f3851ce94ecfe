// Stand-in for the host API: where a custom machine solid is carried.
namespace EspritConstants
{
    public enum espSpindleLocationType
    {
        espSpindleSpindleCenter = 0,
        espSpindleLocLeft = 1,
        espSpindleLocRight = 2,
        espTopChuckJaws = 3,
        espTopChuckJawJaws = 4,
        espTopChuckJawders = 5,
        espTopChuckJawShims = 6,
        espTopChuckJawBacks = 7,
        espBottomChuckJaws = 8,
        espBottomChuckJawJaws = 9,
        espBottomChuckJawders = 10,
        espBottomChuckJawShims = 11,
        espBottomChuckJawBacks = 12,
    }
}
