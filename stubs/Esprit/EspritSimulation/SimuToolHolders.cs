// Stand-in for the host API: EspritSimulation.SimuToolHolders, the in-memory collection behind ISimuToolHolders.
using Esprit;

namespace EspritSimulation
{
    public partial class SimuToolHolders : EspritCollection<ISimuToolHolder>, ISimuToolHolders
    {
    }
}
