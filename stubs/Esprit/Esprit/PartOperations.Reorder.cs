// Stand-in for the host API: moving operations to a new place in the document's order.
using System.Collections;
using System.Linq;

namespace Esprit
{
    public partial class PartOperations
    {
        /// <summary>Moves the operations (in the given order) after the operation at index; before it when before is True.</summary>
        public void Reorder(object Operations, int index, bool before)
        {
            var moved = ((IEnumerable)Operations).OfType<PartOperation>().ToList();
            var target = index >= 1 && index <= Count ? this[index] : null;
            var all = _document.GraphicsCollection;
            foreach (var op in moved) all.MoveOut(op);
            int at = target == null ? all.Count : all.IndexOf(target) + (before ? 0 : 1);
            foreach (var op in moved) all.Insert(at++, op);
        }
    }
}
