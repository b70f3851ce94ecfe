// Stand-in for the host API: EspritMenus.Menu as a list of menu items (1-based Item, Add, Remove).
using System;
using System.Collections.Generic;
using EspritConstants;

namespace EspritMenus
{
    public partial class Menu : IMenu
    {
        private readonly List<MenuItem> _menuItems = new List<MenuItem>();

        public string Name { get; set; }

        public int Count => _menuItems.Count;

        public IMenuItem this[object index]
        {
            get
            {
                if (index is string name && !int.TryParse(name, out _))
                {
                    var found = _menuItems.Find(m => string.Equals(m.Name, name, StringComparison.OrdinalIgnoreCase));
                    if (found == null) throw new ArgumentException("No menu item named " + name);
                    return found;
                }
                int i = Convert.ToInt32(index);
                if (i < 1 || i > _menuItems.Count) throw new IndexOutOfRangeException("Item " + i + " of " + _menuItems.Count);
                return _menuItems[i - 1];
            }
        }

        public IMenuItem Add(espMenuItemType Type, string Name = "", int Command = 0, object Index = null)
        {
            var item = new MenuItem { Type = Type, Name = Name, Command = Command };
            if (Type == espMenuItemType.espPopUpMenu) item.SubMenu = new Menu { Name = Name };
            int at = Index == null ? _menuItems.Count : Math.Max(0, Math.Min(_menuItems.Count, Convert.ToInt32(Index) - 1));
            _menuItems.Insert(at, item);
            return item;
        }

        public void Remove(object index) => _menuItems.Remove((MenuItem)this[index]);
    }
}
