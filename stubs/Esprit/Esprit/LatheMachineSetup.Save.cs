// Stand-in for the host API: a lathe machine setup's NC outputs, casting feature and its machine
// setup file.
namespace Esprit
{
    public partial class LatheMachineSetup
    {
        public NCOutputs NCOutputs { get; } = new NCOutputs();

        /// <summary>The feature chain that outlines the casting (null: none).</summary>
        public FeatureChain CastingFeature { get; set; }

        /// <summary>Writes the machine setup file.</summary>
        public void Save(string FileName) => MachineSetupFile.Save(this, FileName);
    }
}
