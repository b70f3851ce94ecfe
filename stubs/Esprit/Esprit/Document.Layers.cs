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
    }
}
