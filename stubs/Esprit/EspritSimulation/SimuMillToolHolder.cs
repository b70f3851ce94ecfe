// Stand-in for the host API: EspritSimulation.SimuMillToolHolder, the holder of a milling tool.
namespace EspritSimulation
{
    public partial class SimuMillToolHolder : SimuToolHolder
    {
    }
}
