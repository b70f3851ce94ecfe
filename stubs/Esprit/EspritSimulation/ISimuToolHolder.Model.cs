// Stand-in for the host API: the part of EspritSimulation.ISimuToolHolder that places an STL holder
// model on a tool (020's ToolHolder).
using EspritGeometry;

namespace EspritSimulation
{
    public partial interface ISimuToolHolder
    {
        ComPoint OrientationPoint { get; set; }

        ComVector OrientationU { get; set; }

        ComVector OrientationV { get; set; }

        void DefineSTL(string FileName);
    }
}
