// Stand-in for the host API: EspritSolids.SolidPartitions, the in-memory collection behind ISolidPartitions.
using Esprit;

namespace EspritSolids
{
    public partial class SolidPartitions : EspritCollection<SolidPartition>, ISolidPartitions
    {
        SolidPartition ISolidPartitions.this[int index] => this[(object)index];
    }
}
