// Stand-in for the host API: EspritSolids.SolidLoops, the in-memory collection behind ISolidLoops.
using Esprit;

namespace EspritSolids
{
    public partial class SolidLoops : EspritCollection<SolidLoop>, ISolidLoops
    {
        SolidLoop ISolidLoops.this[int index] => this[(object)index];
    }
}
