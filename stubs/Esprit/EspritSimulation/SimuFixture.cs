// Stand-in for the host API: EspritSimulation.SimuFixture. Profiles and revolved bodies are solid
// modelling, which only the real host does: the profile comes back empty and the body stays as it is.
using EspritGeometryBase;

namespace EspritSimulation
{
    public partial class SimuFixture : SimuSolid, ISimuFixture
    {
        public SimuProfile GenerateRotatedProfile(IComPoint point, IComVector axis, double tolerance) => new SimuProfile();

        public void CreateRevolved(SimuProfile profile, IComPoint point, IComVector axis, double tolerance) { }
    }
}
