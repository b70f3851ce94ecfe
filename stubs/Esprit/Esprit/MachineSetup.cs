// Stand-in for the host API: the document's initial machine setup (its machine definition).
namespace Esprit
{
    public partial class MachineSetup
    {
        public MachineDefinition MachineDefinition { get; } = new MachineDefinition();
    }
}
