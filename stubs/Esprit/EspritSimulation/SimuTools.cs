// Stand-in for the host API: EspritSimulation.SimuTools, the in-memory collection behind ISimuTools.
using Esprit;

namespace EspritSimulation
{
    public partial class SimuTools : EspritCollection<ISimuTool>, ISimuTools
    {
    }
}
