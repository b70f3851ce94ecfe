// Stand-in for the host API: Esprit.SimulationSolid, a solid model loaded into the simulation.
using EspritConstants;

namespace Esprit
{
    public partial class SimulationSolid
    {
        public string Name { get; set; } = "";

        public espSimSolidType Type { get; set; }

        /// <summary>The document object it was made from.</summary>
        public object GraphicObject { get; set; }

        /// <summary>Writes the triangles of the solid it was made from as an ASCII STL file (also when Binary is asked).</summary>
        public void SaveToStlFile(string FileName, bool Binary = false)
        {
            StlFile.Write(FileName, Name, (GraphicObject as Solid)?.Corners ?? new System.Collections.Generic.List<double>());
        }
    }
}
