// Stand-in for the host API: the document's initial machine setup, tool assemblies and the profiles
// of a tool's parts. Only the host computes a tool's shape: each profile is an empty feature.
namespace Esprit
{
    public partial class Document
    {
        [NotSaved]
        public MachineSetup InitialMachineSetup { get; } = new MachineSetup();

        [NotSaved]
        public ToolAssemblies ToolAssemblies { get; } = new ToolAssemblies();

        public EspritFeatures.IComDraftConicFeature CreateCutterProfile(string ToolID) => new EspritFeatures.ComFeatureClass();

        public EspritFeatures.IComDraftConicFeature CreateHolderProfile(string ToolID) => new EspritFeatures.ComFeatureClass();

        public EspritFeatures.IComDraftConicFeature CreateShankProfile(string ToolID) => new EspritFeatures.ComFeatureClass();

        public EspritFeatures.IComDraftConicFeature CreateToolProfile(string ToolID) => new EspritFeatures.ComFeatureClass();
    }
}
