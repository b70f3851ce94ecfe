// Stand-in for the host API: the axes of a turret's custom definition (the axes its solids move
// on, e.g. those of a spindle mounted on the turret).
namespace Esprit
{
    public partial class CustomTurretDefinition
    {
        public CustomMachineAxes CustomMachineAxes { get; } = new CustomMachineAxes();
    }
}
