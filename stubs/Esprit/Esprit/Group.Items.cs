// Stand-in for the host API: the selection group's items (the objects and solid entities the user has selected).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class Group : EspritCollection<object>
    {
        public override void Add(object item)
        {
            if (item == null || _items.Contains(item)) return;
            if (item is GraphicObject graphicObject) graphicObject.Grouped = true;
            _items.Add(item);
        }

        public override void Remove(object index)
        {
            var item = index is GraphicObject || index is EspritSolids.SolidEntity ? index : this[index];
            if (_items.Remove(item) && item is GraphicObject graphicObject) graphicObject.Grouped = false;
        }

        public override void Clear()
        {
            foreach (var item in _items) if (item is GraphicObject graphicObject) graphicObject.Grouped = false;
            _items.Clear();
        }
    }
}
