// Stand-in for the host API: the part types of draft feature recognition.
namespace EspritConstants
{
    public enum espDraftFeatureType
    {
    }
}
