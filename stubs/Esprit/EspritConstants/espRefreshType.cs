// Stand-in for the host API: what a document refresh redraws.
namespace EspritConstants
{
    public enum espRefreshType
    {
        espRefreshGroupDisplay = 1,
    }
}
