// Stand-in for the host API: a mill machine setup's NC outputs and its machine setup file.
namespace Esprit
{
    public partial class MillMachineSetup
    {
        public NCOutputs NCOutputs { get; } = new NCOutputs();

        /// <summary>Writes the machine setup file.</summary>
        public void Save(string FileName) => MachineSetupFile.Save(this, FileName);
    }
}
