// Stand-in for the host API: Esprit.SelectionSets, the document's named selection sets.
using System;
using System.Collections.Generic;
using System.Linq;

namespace Esprit
{
    public partial class SelectionSets : EspritCollection<SelectionSet>
    {
        /// <summary>The document that holds the sets.</summary>
        public Document Document { get; set; }

        /// <summary>Adds an empty set by that name and returns it.</summary>
        public SelectionSet Add(string Name)
        {
            var set = new SelectionSet { Name = Name, Document = Document };
            _items.Add(set);
            return set;
        }

        /// <summary>Removes the set by name or number; an unknown name leaves the sets as they are.</summary>
        public override void Remove(object index)
        {
            if (index is string name && !_items.Any(s => string.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))) return;
            _items.Remove(index as SelectionSet ?? this[index]);
        }
    }
}
