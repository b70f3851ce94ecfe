// Stand-in for the host API: the graphics collection's IGraphicsCollection side (one element in,
// its new object out; an element that gives no object throws, as the host does for unsupported ones).
using System.Linq;

namespace Esprit
{
    public partial class GraphicsCollection : IGraphicsCollection
    {
        IGraphicObject IGraphicsCollection.Add(object Element)
        {
            var created = ((object[])AddElements(new[] { Element })).FirstOrDefault();
            return created as IGraphicObject ?? throw new System.ArgumentException("Element type not supported");
        }
    }
}
