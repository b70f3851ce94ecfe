// Stand-in for the host API: EspritSimulation.SimuFixtures, the in-memory collection behind ISimuFixtures.
using Esprit;

namespace EspritSimulation
{
    public partial class SimuFixtures : EspritCollection<SimuFixture>, ISimuFixtures
    {
    }
}
