// Stand-in for the host API: EspritSolids.ISolidFins (a host collection of SolidFin objects, 1-based).
using System.Collections;

namespace EspritSolids
{
    public partial interface ISolidFins : IEnumerable
    {
        int Count { get; }

        SolidFin this[int index] { get; }
    }
}
