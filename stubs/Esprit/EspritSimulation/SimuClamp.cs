// Stand-in for the host API: EspritSimulation.SimuClamp (a host object).
namespace EspritSimulation
{
    public partial class SimuClamp : SimuSolid
    {
    }
}
