// Stand-in for the host API: what a tool holder of the simulation keeps: its STL model and where
// it sits in the tool's coordinates (base of SimuMillToolHolder and SimuTurningToolHolder).
using EspritGeometry;

namespace EspritSimulation
{
    public partial class SimuToolHolder : SimuSolid, ISimuToolHolder
    {
        /// <summary>The STL file given to DefineSTL.</summary>
        public string StlFileName { get; set; } = "";

        public ComPoint OrientationPoint { get; set; }

        public ComVector OrientationU { get; set; }

        public ComVector OrientationV { get; set; }

        public void DefineSTL(string FileName) => StlFileName = FileName;
    }
}
