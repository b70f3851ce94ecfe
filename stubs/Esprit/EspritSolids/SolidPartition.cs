// Stand-in for the host API: EspritSolids.SolidPartition (a host object).
namespace EspritSolids
{
    public partial class SolidPartition
    {
    }
}
