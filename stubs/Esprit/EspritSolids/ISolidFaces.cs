// Stand-in for the host API: EspritSolids.ISolidFaces (a host collection of SolidFace objects, 1-based).
using System.Collections;

namespace EspritSolids
{
    public partial interface ISolidFaces : IEnumerable
    {
        int Count { get; }

        SolidFace this[int index] { get; }
    }
}
