// Stand-in for the host API: one axis (U, V or W) of a visual attribute.
using EspritGeometryBase;

namespace Esprit
{
    public partial class VisualAttributeAxis
    {
        public uint Color { get; set; }

        public bool Enabled { get; set; }

        public IComVector Vector { get; set; }
    }
}
