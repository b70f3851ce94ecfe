// Stand-in for the host API: Esprit.ESPSYNCNODE (a host structure): one node of a sync, an operation
// element or a program begin/end.
using EspritConstants;

namespace Esprit
{
    public partial struct ESPSYNCNODE
    {
        public espSyncPlacement SyncPlacement;
        public PartOperation pIOperation;
        public int ElementIndex;
        public int ProgramIndex;
        public string SubString;
    }
}
