// Stand-in for the host API: a temporary display of an object or a geometry (its color, line,
// transparency and optional U/V/W axes), kept in the document's VisualAttributes.
using EspritConstants;
using EspritGeometryBase;

namespace Esprit
{
    public partial class VisualAttribute
    {
        public uint Color { get; set; }

        public espLineType LineType { get; set; }

        public espLineWeight LineWeight { get; set; }

        public object Object { get; set; }

        public double TransparencyFactor { get; set; }

        public VisualAttributeAxis U { get; } = new VisualAttributeAxis();

        public VisualAttributeAxis V { get; } = new VisualAttributeAxis();

        public VisualAttributeAxis W { get; } = new VisualAttributeAxis();

        public IComPoint CacheOrigin { get; private set; }

        /// <summary>Keeps the origin and the three axis vectors that the axes are drawn with.</summary>
        public void SetCacheUVW(IComPoint Origin, IComVector U, IComVector V, IComVector W)
        {
            CacheOrigin = Origin;
            this.U.Vector = U;
            this.V.Vector = V;
            this.W.Vector = W;
        }
    }
}
