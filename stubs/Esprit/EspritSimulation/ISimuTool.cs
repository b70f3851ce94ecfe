// Stand-in for the host API: EspritSimulation.ISimuTool (a tool of the simulation, with its holders
// and shanks).
namespace EspritSimulation
{
    public partial interface ISimuTool : ISimuSolid
    {
        bool Active { get; set; }

        ISimuToolHolders ToolHolders { get; }

        ISimuToolShanks ToolShanks { get; }
    }
}
