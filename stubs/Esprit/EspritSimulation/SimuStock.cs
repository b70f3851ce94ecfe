// Stand-in for the host API: EspritSimulation.SimuStock (a host object).
namespace EspritSimulation
{
    public partial class SimuStock : SimuSolid
    {
    }
}
