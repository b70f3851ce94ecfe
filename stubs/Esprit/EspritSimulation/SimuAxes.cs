// Stand-in for the host API: EspritSimulation.SimuAxes, the in-memory collection behind ISimuAxes.
using Esprit;

namespace EspritSimulation
{
    public partial class SimuAxes : EspritCollection<ISimuAxis>, ISimuAxes
    {
    }
}
