// Stand-in for the host API: Esprit.SteadyRest, a steady rest of a lathe machine setup with its
// own axes and solids; one on a turret names that turret and station.
using EspritConstants;

namespace Esprit
{
    public partial class SteadyRest
    {
        public SteadyRest() { CustomMachineSolids.Axes = CustomMachineAxes; }

        public int Number { get; set; }
        public espSteadyRestType Type { get; set; }
        public string Name { get; set; } = "";
        /// <summary>Radians.</summary>
        public double OrientationAngle { get; set; }
        public double RapidRatePM { get; set; }
        public double ClampingTime { get; set; }
        public double HomePositionX { get; set; }
        public double HomePositionY { get; set; }
        public double HomePositionZ { get; set; }
        public double RollerDiameter { get; set; }
        public double ArmLength { get; set; }
        public double ArmThickness { get; set; }
        public double CenterDistance { get; set; }
        public double BodyDepth { get; set; }
        public double BodyThickness { get; set; }
        public double BodyWidth { get; set; }
        public double ControlPointX { get; set; }
        public double ControlPointY { get; set; }
        public double ControlPointZ { get; set; }
        public CustomMachineAxes CustomMachineAxes { get; } = new CustomMachineAxes();
        public CustomMachineSolids CustomMachineSolids { get; } = new CustomMachineSolids();
        /// <summary>The turret that carries it (a steady rest on a turret); the document file leaves it out.</summary>
        [NotSaved]
        public Turret Turret { get; set; }
        [NotSaved]
        public Station Station { get; set; }
    }
}
