// Stand-in for the host API: a machine definition (its turrets, each with its stations).
namespace Esprit
{
    public partial class MachineDefinition
    {
        public Turrets Turrets { get; } = new Turrets();
    }
}
