// Stand-in for the host API: the document's layers and its active layer. A new document has one
// layer, "Default", which is active; objects added without a layer go on the active layer.
namespace Esprit
{
    public partial class Document
    {
        private Layers _layers;
        private Layer _activeLayer;

        [NotSaved]
        public Layers Layers
        {
            get
            {
                if (_layers == null)
                {
                    _layers = new Layers(this);
                    _activeLayer = _layers.Add("Default");
                }
                return _layers;
            }
        }

        [NotSaved]
        public Layer ActiveLayer
        {
            get { if (_layers == null) _ = Layers; return _activeLayer; }
            set { _activeLayer = value; }
        }

        /// <summary>True while the document's file is read (objects then keep the layer read with them).</summary>
        internal bool Loading { get; set; }

        /// <summary>
        /// After reading the file: each object's layer, read as a copy, becomes the document's layer
        /// of that name (added, with the copy's visibility, when the document has none); an object
        /// read without a layer goes on the active layer.
        /// </summary>
        internal void ResolveLayers()
        {
            foreach (var item in GraphicsCollection)
            {
                var read = item.Layer;
                if (read == null) { item.Layer = ActiveLayer; continue; }
                Layer layer = null;
                foreach (var existing in Layers)
                    if (string.Equals(existing.Name, read.Name, System.StringComparison.OrdinalIgnoreCase)) { layer = existing; break; }
                if (layer == null)
                {
                    layer = Layers.Add(read.Name);
                    layer.Visible = read.Visible;
                }
                item.Layer = layer;
            }
        }
    }
}
