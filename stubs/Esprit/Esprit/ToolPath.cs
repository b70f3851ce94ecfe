// Stand-in for the host API: an operation's tool path. A plain list of items (1-based); Insert puts
// the item before the one at Index, Close ends a reading session and keeps the items.
using System;
using System.Collections.Generic;
using System.Linq;

namespace Esprit
{
    public partial class ToolPath : IToolPath
    {
        private readonly List<ToolPathItem> _items = new List<ToolPathItem>();

        public int Count => _items.Count;

        public ToolPathItem ItemCopy(int Index) => Copy(_items[Check(Index) - 1]);

        public object ItemCopyArray(int StartIndex, int Count) =>
            _items.Skip(Check(StartIndex) - 1).Take(Count).Select(Copy).ToArray();

        public void Insert(int Index, ToolPathItem Item)
        {
            if (Index < 1 || Index > _items.Count + 1) throw new IndexOutOfRangeException();
            _items.Insert(Index - 1, Copy(Item));
        }

        public void Replace(int Index, ToolPathItem Item) => _items[Check(Index) - 1] = Copy(Item);

        /// <summary>Replaces the items from StartIndex on with the given ones (the path ends after the last).</summary>
        public void ReplaceArray(int StartIndex, object Items)
        {
            if (StartIndex < 1 || StartIndex > _items.Count + 1) throw new IndexOutOfRangeException();
            _items.RemoveRange(StartIndex - 1, _items.Count - (StartIndex - 1));
            _items.AddRange(((System.Collections.IEnumerable)Items).Cast<ToolPathItem>().Select(Copy));
        }

        /// <summary>Stand-in side: appends an item (the host computes tool paths).</summary>
        public void Add(ToolPathItem Item) => _items.Add(Copy(Item));

        public void Close() { }

        private int Check(int index)
        {
            if (index < 1 || index > _items.Count) throw new IndexOutOfRangeException("Item " + index + " of " + _items.Count);
            return index;
        }

        private static ToolPathItem Copy(ToolPathItem item)
        {
            item.ElementData = (double[])item.ElementData?.Clone();
            return item;
        }
    }
}
