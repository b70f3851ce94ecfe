// Stand-in for the host program: the NC simulation of the document's tools and the user's tool
// rename (the --simulate and --rename-tool options; --delete-tool calls Tools.Remove).
using System.Globalization;
using System.IO;
using System.Text;
using EspritSimulation;

namespace EspritHost
{
    public partial class Host
    {
        /// <summary>Simulates the document's tools and writes each simulation tool with its holders
        /// ("T1: 1 holder(s)", then "  FILE.stl at X, Y, Z" per holder) to the file.</summary>
        public void Simulate(string fileName)
        {
            var fullSimu = Application.Document.Simulation.Run(Application.Document);
            var text = new StringBuilder();
            foreach (ISimuTool tool in fullSimu.Tools)
            {
                text.AppendLine(tool.Key + ": " + tool.ToolHolders.Count + " holder(s)");
                foreach (ISimuToolHolder holder in tool.ToolHolders)
                {
                    var p = holder.OrientationPoint;
                    string at = p == null ? "" : string.Format(CultureInfo.InvariantCulture, " at {0}, {1}, {2}", p.X, p.Y, p.Z);
                    text.AppendLine("  " + (holder as SimuToolHolder)?.StlFileName + at);
                }
            }
            File.WriteAllText(fileName, text.ToString());
        }

        /// <summary>"OLD=NEW": the user gives tool OLD the ID NEW.</summary>
        public void RenameTool(string value)
        {
            int i = value.IndexOf('=');
            Application.Document.Tools.RenameTool(value.Substring(0, i), value.Substring(i + 1));
        }
    }
}
