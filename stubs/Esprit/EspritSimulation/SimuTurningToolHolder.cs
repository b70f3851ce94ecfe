// Stand-in for the host API: EspritSimulation.SimuTurningToolHolder, the holder of a turning tool.
namespace EspritSimulation
{
    public partial class SimuTurningToolHolder : SimuToolHolder
    {
    }
}
