// Stand-in for the host API: the base of every object a document holds (its Key, type and
// display attributes), and the typed views over the document's graphics collection.
using System.Collections.Generic;
using System.Linq;
using EspritConstants;

namespace Esprit
{
    public partial interface IGraphicObject
    {
        string Key { get; }
        espGraphicObjectType GraphicObjectType { get; }
    }

    /// <summary>Every object of a document. Add methods of the document's collections create them.</summary>
    public partial class GraphicObject : IGraphicObject
    {
        public string Key { get; set; }

        public virtual espGraphicObjectType GraphicObjectType { get; set; }

        public int Color { get; set; }

        /// <summary>The layer it is on (the document's active layer when added without one).</summary>
        public Layer Layer { get; set; }

        public bool Grouped { get; set; }

        /// <summary>The document that holds it (set when added).</summary>
        internal Document Owner { get; set; }
    }

    /// <summary>A typed collection of a document: a live view over its graphics collection.</summary>
    public class GraphicObjectView<T> : EspritCollection<T> where T : class
    {
        protected readonly Document _document;

        public GraphicObjectView(Document document) { _document = document; }

        protected override IList<T> Items() => _document.GraphicsCollection.OfType<T>().ToList();

        public override void Add(T item) => _document.GraphicsCollection.Add(item as GraphicObject);

        public override void Remove(object index) => _document.GraphicsCollection.Remove(index as GraphicObject ?? this[index] as GraphicObject);

        public override void Clear() { foreach (var it in Items().ToList()) Remove(it); }

        /// <summary>Creates an object of this view's type, adds it to the document and returns it.</summary>
        protected TNew Create<TNew>(TNew obj) where TNew : GraphicObject
        {
            _document.GraphicsCollection.Add(obj);
            return obj;
        }
    }
}
