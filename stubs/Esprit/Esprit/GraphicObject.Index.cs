// Stand-in for the host API: an object's 1-based place in its document's graphics collection
// (0 when no document holds it).
using System.Linq;

namespace Esprit
{
    public partial class GraphicObject
    {
        public int GraphicsCollectionIndex => Owner == null ? 0 : Owner.GraphicsCollection.ToList().IndexOf(this) + 1;
    }
}
