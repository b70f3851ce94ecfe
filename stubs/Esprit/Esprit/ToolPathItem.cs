// Stand-in for the host API: one item of a tool path (a structure; the files use it as Nullable).
using EspritConstants;

namespace Esprit
{
    public partial struct ToolPathItem
    {
        public espToolPathItemType Type { get; set; }

        public int AuxCode { get; set; }

        /// <summary>The geometry of the item (ComPoint, ComSegment, ComArc...), or Nothing.</summary>
        public object data { get; set; }

        /// <summary>The item's numbers (fifteen values: center, radius, vectors, angles...).</summary>
        public double[] ElementData { get; set; }
    }
}
