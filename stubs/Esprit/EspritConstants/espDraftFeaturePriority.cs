// Stand-in for the host API: the priorities of draft feature recognition.
namespace EspritConstants
{
    public enum espDraftFeaturePriority
    {
    }
}
