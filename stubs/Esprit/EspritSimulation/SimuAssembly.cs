// Stand-in for the host API: EspritSimulation.SimuAssembly (its axes and fixtures).
namespace EspritSimulation
{
    public partial class SimuAssembly
    {
        public string Key { get; set; } = "";

        public SimuAxes Axes { get; } = new SimuAxes();

        public SimuFixtures Fixtures { get; } = new SimuFixtures();
    }
}
