// Stand-in for the host API: EspritSimulation.SimuToolShanks, the in-memory collection behind ISimuToolShanks.
using Esprit;

namespace EspritSimulation
{
    public partial class SimuToolShanks : EspritCollection<ISimuToolShank>, ISimuToolShanks
    {
    }
}
