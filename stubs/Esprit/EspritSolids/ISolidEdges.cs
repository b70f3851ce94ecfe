// Stand-in for the host API: EspritSolids.ISolidEdges (a host collection of SolidEdge objects, 1-based).
using System.Collections;

namespace EspritSolids
{
    public partial interface ISolidEdges : IEnumerable
    {
        int Count { get; }

        SolidEdge this[int index] { get; }
    }
}
