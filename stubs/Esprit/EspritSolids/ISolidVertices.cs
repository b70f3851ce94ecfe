// Stand-in for the host API: EspritSolids.ISolidVertices (a host collection of SolidVertex objects, 1-based).
using System.Collections;

namespace EspritSolids
{
    public partial interface ISolidVertices : IEnumerable
    {
        int Count { get; }

        SolidVertex this[int index] { get; }
    }
}
