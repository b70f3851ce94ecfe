// Stand-in for the host API: the collection behaviour every host collection shares
// (1-based Item, Count, Add, Remove, For Each).
using System;
using System.Collections;
using System.Collections.Generic;

namespace Esprit
{
    /// <summary>A host collection: 1-based Item (by number, or by Key/Name when given a string).</summary>
    public class EspritCollection<T> : IEnumerable<T> where T : class
    {
        protected readonly List<T> _items = new List<T>();

        public virtual int Count => Items().Count;

        protected virtual IList<T> Items() => _items;

        public virtual T this[object index]
        {
            get
            {
                var items = Items();
                if (index is string s)
                {
                    // A text is a Key or Name first (keys and names may be digits, e.g. "11");
                    // only a text that names nothing is taken as a number.
                    foreach (var it in items)
                        if (string.Equals(KeyOf(it), s, StringComparison.OrdinalIgnoreCase) || string.Equals(NameOf(it), s, StringComparison.OrdinalIgnoreCase))
                            return it;
                    if (!int.TryParse(s, out _)) throw new ArgumentException("No item named " + s);
                }
                int i = Convert.ToInt32(index);
                if (i < 1 || i > items.Count) throw new IndexOutOfRangeException("Item " + i + " of " + items.Count);
                return items[i - 1];
            }
        }

        public virtual void Add(T item) => _items.Add(item);

        public virtual void Remove(object index)
        {
            T item = index as T ?? this[index];
            _items.Remove(item);
        }

        public virtual void Clear() => _items.Clear();

        internal static string KeyOf(T item) => (item as GraphicObject)?.Key ?? Prop(item, "Key");

        internal static string NameOf(T item) => Prop(item, "Name");

        private static string Prop(object item, string name)
        {
            var p = item?.GetType().GetProperty(name);
            return p?.GetValue(item, null)?.ToString();
        }

        public IEnumerator<T> GetEnumerator() => Items().GetEnumerator();

        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }
}
