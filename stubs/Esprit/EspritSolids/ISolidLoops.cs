// Stand-in for the host API: EspritSolids.ISolidLoops (a host collection of SolidLoop objects, 1-based).
using System.Collections;

namespace EspritSolids
{
    public partial interface ISolidLoops : IEnumerable
    {
        int Count { get; }

        SolidLoop this[int index] { get; }
    }
}
