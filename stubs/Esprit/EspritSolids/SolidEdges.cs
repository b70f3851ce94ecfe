// Stand-in for the host API: EspritSolids.SolidEdges, the in-memory collection behind ISolidEdges.
using Esprit;

namespace EspritSolids
{
    public partial class SolidEdges : EspritCollection<SolidEdge>, ISolidEdges
    {
        SolidEdge ISolidEdges.this[int index] => this[(object)index];
    }
}
