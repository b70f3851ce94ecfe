// Stand-in for the host API: Esprit.Layers, the document's layers by number or name.
using System;

namespace Esprit
{
    public partial class Layers : EspritCollection<Layer>
    {
        private readonly Document _document;

        public Layers(Document document) { _document = document; }

        /// <summary>Adds a visible layer with this name; throws when the name is taken.</summary>
        public Layer Add(string Name)
        {
            foreach (var layer in _items)
                if (string.Equals(layer.Name, Name, StringComparison.OrdinalIgnoreCase)) throw new ArgumentException("Layer " + Name + " exists already");
            var added = new Layer { Name = Name ?? "", Document = _document };
            _items.Add(added);
            return added;
        }

        /// <summary>Removes the layer (by number, name or the layer itself); the active layer can't be removed.</summary>
        public override void Remove(object index)
        {
            var layer = index as Layer ?? this[index];
            if (layer == _document.ActiveLayer) throw new InvalidOperationException("The active layer can't be removed");
            _items.Remove(layer);
        }
    }
}
