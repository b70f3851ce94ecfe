// Stand-in for the host API: Esprit.CustomTurretDefinition, the custom solids that make up a turret.
namespace Esprit
{
    public partial class CustomTurretDefinition
    {
        public CustomMachineSolids CustomMachineSolids { get; } = new CustomMachineSolids();
    }
}
