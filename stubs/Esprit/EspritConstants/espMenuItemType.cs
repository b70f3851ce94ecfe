// Stand-in for the host API: the kinds of item a menu holds.
namespace EspritConstants
{
    public enum espMenuItemType
    {
        espMenuItem = 0,
        espPopUpMenu = 1,
        espSeparator = 2,
    }
}
