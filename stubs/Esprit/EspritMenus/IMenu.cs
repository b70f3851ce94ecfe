// Stand-in for the host API: EspritMenus.IMenu, a menu of the host: its items, 1-based.
using EspritConstants;

namespace EspritMenus
{
    public interface IMenu
    {
        string Name { get; }

        int Count { get; }

        /// <summary>1-based by number, or by the item's Name.</summary>
        IMenuItem this[object index] { get; }

        /// <summary>Adds an item at the end, or before the 1-based Index when one is given. A pop-up gets an empty SubMenu.</summary>
        IMenuItem Add(espMenuItemType Type, string Name = "", int Command = 0, object Index = null);

        void Remove(object index);
    }
}
