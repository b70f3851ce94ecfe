// Stand-in for the host API: EspritMenus.IMenuItem, one item of a menu.
using EspritConstants;

namespace EspritMenus
{
    public interface IMenuItem
    {
        espMenuItemType Type { get; }

        string Name { get; }

        int Command { get; }

        /// <summary>The menu a pop-up item opens; Nothing for other items.</summary>
        IMenu SubMenu { get; }
    }
}
