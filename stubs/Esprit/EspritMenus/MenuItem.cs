// Stand-in for the host API: EspritMenus.MenuItem, one item of a menu.
using EspritConstants;

namespace EspritMenus
{
    public partial class MenuItem : IMenuItem
    {
        public espMenuItemType Type { get; set; }

        public string Name { get; set; }

        public int Command { get; set; }

        public Menu SubMenu { get; set; }

        IMenu IMenuItem.SubMenu => SubMenu;
    }
}
