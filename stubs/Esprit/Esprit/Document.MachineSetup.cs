// Stand-in for the host API: the document's machining mode and its wire EDM machine setup.
using EspritConstants;

namespace Esprit
{
    public partial class Document
    {
        public espMachiningMode MachiningMode { get; set; }

        /// <summary>The machine setup of a wire EDM document.</summary>
        public EDM_MachineSetup EDM_MachineSetup { get; set; } = new EDM_MachineSetup();
    }
}
