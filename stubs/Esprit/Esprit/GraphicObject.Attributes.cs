// Stand-in for the host API: a document object's line type and weight, its custom properties
// (saved with it) and the document that holds it.
using EspritConstants;

namespace Esprit
{
    public partial class GraphicObject
    {
        private EspritProperties.CustomProperties _customProperties;

        public espLineType LineType { get; set; }

        public espLineWeight LineWeight { get; set; }

        public EspritProperties.CustomProperties CustomProperties => _customProperties ?? (_customProperties = new EspritProperties.CustomProperties());

        [NotSaved]
        public Document Document => Owner;
    }
}
