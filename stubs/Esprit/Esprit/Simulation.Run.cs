// Stand-in for the host API: host side, a whole NC simulation of a document's tools: the simulation
// object gets one tool per document tool (Key = ToolID), OnBegin is raised, then OnSimulateTool for
// each tool in the document's order, then OnEnd.
using EspritSimulation;

namespace Esprit
{
    public partial class Simulation
    {
        /// <summary>Host side: runs the simulation and returns its simulation object.</summary>
        public FullSimu Run(Document document)
        {
            var fullSimu = new FullSimu();
            foreach (var tool in document.Tools)
                fullSimu.Tools.Add(new SimuTool { Key = tool.ToolID });
            Begin(fullSimu);
            foreach (var tool in document.Tools)
                SimulateTool(tool);
            End();
            return fullSimu;
        }
    }
}
