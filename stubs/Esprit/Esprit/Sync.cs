// Stand-in for the host API: Esprit.Sync (a synchronization of operation nodes).
namespace Esprit
{
    public partial class Sync
    {
        public int SyncCodeID { get; set; }

        public ESPSYNCNODE[] Nodes { get; set; } = new ESPSYNCNODE[0];
    }
}
