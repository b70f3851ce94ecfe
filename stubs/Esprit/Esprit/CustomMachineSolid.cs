// Stand-in for the host API: Esprit.CustomMachineSolid, an STL solid of a machine setup and how
// it is shown and carried.
using EspritConstants;

namespace Esprit
{
    public partial class CustomMachineSolid
    {
        public string Name { get; set; } = "";
        public string StlFileName { get; set; } = "";
        /// <summary>An OLE colour.</summary>
        public uint Color { get; set; }
        public bool DefaultAxis { get; set; }
        public bool EmbedFile { get; set; }
        public bool IgnoreCollisions { get; set; }
        public bool Suppress { get; set; }
        public int Transparency { get; set; }
        public espSpindleLocationType SpindleLocation { get; set; }
        /// <summary>The axis that carries it; the document file leaves it out.</summary>
        [NotSaved]
        public CustomMachineAxis Axis { get; set; }
    }
}
