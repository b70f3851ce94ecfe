// Stand-in for the host API: Esprit.EDM_MachineSetup, the machine setup of a wire EDM document.
namespace Esprit
{
    public partial class EDM_MachineSetup
    {
        public EspritProperties.CustomProperties CustomProperties { get; } = new EspritProperties.CustomProperties();

        public NCOutputs NCOutputs { get; } = new NCOutputs();

        /// <summary>Writes the machine setup file.</summary>
        public void Save(string FileName) => MachineSetupFile.Save(this, FileName);
    }
}
