// Stand-in for the host API: Esprit.SelectionSet, a named set of document objects. While it is
// the document's active selection set the user's picks go to it (OnAdd/OnRemove/OnAbort).
using System;
using System.Collections.Generic;
using System.Linq;

namespace Esprit
{
    public delegate void _ISelectionSetEvents_OnAddEventHandler(ref Array Objects, object DigitizedInfo);
    public delegate void _ISelectionSetEvents_OnRemoveEventHandler(ref Array Objects);
    public delegate void _ISelectionSetEvents_OnAbortEventHandler();

    public partial class SelectionSet : EspritCollection<GraphicObject>
    {
        public string Name { get; set; }

        public string DigitizePrompt { get; set; }

        public object DigitizeMask { get; set; }

        public event _ISelectionSetEvents_OnAddEventHandler OnAdd;
        public event _ISelectionSetEvents_OnRemoveEventHandler OnRemove;
        public event _ISelectionSetEvents_OnAbortEventHandler OnAbort;

        public override void Add(GraphicObject item)
        {
            if (item == null || _items.Contains(item)) return;
            _items.Add(item);
            Array added = new object[] { item };
            OnAdd?.Invoke(ref added, new DigitizeInformation());
        }

        public void Add(object item) => ((EspritCollection<GraphicObject>)this).Add(item as GraphicObject);

        public override void Remove(object index)
        {
            var item = index as GraphicObject ?? this[index];
            if (!_items.Remove(item)) return;
            Array removed = new object[] { item };
            OnRemove?.Invoke(ref removed);
        }

        public override void Clear()
        {
            foreach (var item in _items.ToList()) Remove(item);
        }

        /// <summary>Host side: the user aborted picking into this set.</summary>
        public void RaiseAbort() => OnAbort?.Invoke();
    }
}
