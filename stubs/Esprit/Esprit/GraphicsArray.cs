// Stand-in for the host API: Esprit.GraphicsArray, the array of objects that the graphics
// collection's OnCreate/OnDelete events hand over (1-based Item, Count, For Each).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class GraphicsArray : EspritCollection<IGraphicObject>
    {
        public GraphicsArray(params object[] items)
        {
            if (items != null) foreach (var item in items) _items.Add((IGraphicObject)item);
        }
    }
}
