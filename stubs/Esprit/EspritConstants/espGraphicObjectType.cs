// Stand-in for the host API: the type codes of a document's objects. Several spellings of one
// member, as the files use them, share one value.
namespace EspritConstants
{
    public enum espGraphicObjectType
    {
        espUnknown = 0,
        espPoint = 1,
        espSegment = 2,
        espArc = 3,
        espCircle = 4,
        espLine = 5,
    }
}
