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

        /// <summary>Writes the solid as an ASCII STL file; the stand-in has no facets to write.</summary>
        public void SaveToStlFile(string FileName, bool Binary = false)
        {
            System.IO.File.WriteAllText(FileName, "solid " + Name + "\nendsolid " + Name + "\n");
        }
    }
}
