// Stand-in for the host API: EspritProperties.CustomPropertyList (a host object): the items a
// list property offers (1-based Item, IndexOf by key).
using System;
using System.Collections.Generic;

namespace EspritProperties
{
    public partial class CustomPropertyList : Esprit.EspritCollection<CustomPropertyListItem>
    {
        /// <summary>The 1-based index of the item whose Value (its key) or Caption is the given text; 0 when none.</summary>
        public int IndexOf(object key)
        {
            string text = Convert.ToString(key);
            for (int i = 0; i < _items.Count; i++)
                if (string.Equals(Convert.ToString(_items[i].Value), text, StringComparison.OrdinalIgnoreCase)
                    || string.Equals(_items[i].Caption, text, StringComparison.OrdinalIgnoreCase))
                    return i + 1;
            return 0;
        }

        internal CustomPropertyList Copy()
        {
            var copy = new CustomPropertyList();
            foreach (var item in _items) copy.Add(new CustomPropertyListItem { Caption = item.Caption, Value = item.Value });
            return copy;
        }
    }
}
