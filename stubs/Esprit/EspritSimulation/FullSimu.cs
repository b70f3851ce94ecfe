// Stand-in for the host API: EspritSimulation.FullSimu (the machine's assemblies and tools).
namespace EspritSimulation
{
    public partial class FullSimu
    {
        public SimuAssemblies Assemblies { get; } = new SimuAssemblies();

        public SimuTools Tools { get; } = new SimuTools();
    }
}
