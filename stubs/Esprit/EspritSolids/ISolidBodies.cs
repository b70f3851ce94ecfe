// Stand-in for the host API: EspritSolids.ISolidBodies (a host collection of SolidBody objects, 1-based).
using System.Collections;

namespace EspritSolids
{
    public partial interface ISolidBodies : IEnumerable
    {
        int Count { get; }

        SolidBody this[int index] { get; }
    }
}
