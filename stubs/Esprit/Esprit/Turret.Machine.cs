// Stand-in for the host API: the part of Esprit.Turret that the machine definition (020) reads:
// its ID, its orientation and its custom turret definition (the turret's holder solids).
namespace Esprit
{
    public partial class Turret
    {
        public int TurretID { get; set; }

        /// <summary>The turret's axes turned about the spindle (Z) axis, in radians (a lower turret: pi).</summary>
        public double OrientationAngle { get; set; }

        public CustomTurretDefinition CustomTurretDefinition { get; set; } = new CustomTurretDefinition();
    }
}
