// Stand-in for the host API: the custom table definition of a mill machine setup.
namespace Esprit
{
    public partial class MillMachineSetup
    {
        public CustomTable CustomTableDefinition { get; set; } = new CustomTable();
    }
}
