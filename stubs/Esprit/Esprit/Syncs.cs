// Stand-in for the host API: Esprit.Syncs, the document's synchronizations.
using System.Linq;

namespace Esprit
{
    public partial class Syncs : EspritCollection<Sync>
    {
        /// <summary>Adds a sync of the nodes (an array of ESPSYNCNODE) and returns it.</summary>
        public Sync Add(int syncCodeID, object SyncNodes)
        {
            var sync = new Sync { SyncCodeID = syncCodeID, Nodes = ((System.Collections.IEnumerable)SyncNodes).Cast<ESPSYNCNODE>().ToArray() };
            _items.Add(sync);
            return sync;
        }
    }
}
