// Stand-in for the host API: EspritSimulation.SimuAssemblies, the in-memory collection behind ISimuAssemblies.
using Esprit;

namespace EspritSimulation
{
    public partial class SimuAssemblies : EspritCollection<SimuAssembly>, ISimuAssemblies
    {
    }
}
