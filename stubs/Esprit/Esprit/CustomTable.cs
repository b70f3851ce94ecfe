// Stand-in for the host API: Esprit.CustomTable, the custom table of a mill machine setup: its
// axes and the solids they carry.
namespace Esprit
{
    public partial class CustomTable
    {
        public CustomTable() { CustomMachineSolids.Axes = CustomMachineAxes; }

        public CustomMachineAxes CustomMachineAxes { get; } = new CustomMachineAxes();

        public CustomMachineSolids CustomMachineSolids { get; } = new CustomMachineSolids();
    }
}
