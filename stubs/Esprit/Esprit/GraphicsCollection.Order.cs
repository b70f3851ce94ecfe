// Stand-in for the host API: the order of the graphics collection (used when operations are reordered).
namespace Esprit
{
    public partial class GraphicsCollection
    {
        internal int IndexOf(GraphicObject item) => _items.IndexOf(item);

        internal void MoveOut(GraphicObject item) => _items.Remove(item);

        internal void Insert(int index, GraphicObject item) => _items.Insert(System.Math.Max(0, System.Math.Min(index, _items.Count)), item);
    }
}
