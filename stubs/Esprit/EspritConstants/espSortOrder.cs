// Stand-in for the host API: sort orders (of stations and lists).
namespace EspritConstants
{
    public enum espSortOrder
    {
        espSortOrderAscending = 0,
        espLastStationFirst = 1,
    }
}
