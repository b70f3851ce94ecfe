// Stand-in for the host API: EspritSimulation.SimuTool (a host object).
namespace EspritSimulation
{
    public partial class SimuTool : SimuSolid, ISimuTool
    {
        public bool Active { get; set; } = true;

        public ISimuToolHolders ToolHolders { get; } = new SimuToolHolders();

        public ISimuToolShanks ToolShanks { get; } = new SimuToolShanks();
    }
}
