// Stand-in for the host API: EspritSolids.ISolidPartitions (a host collection of SolidPartition objects, 1-based).
using System.Collections;

namespace EspritSolids
{
    public partial interface ISolidPartitions : IEnumerable
    {
        int Count { get; }

        SolidPartition this[int index] { get; }
    }
}
