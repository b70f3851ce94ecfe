// Stand-in for the host API: Esprit.CustomMachineAxis, an axis of a machine setup: its label,
// type, direction, position and travel limits.
using EspritConstants;

namespace Esprit
{
    public partial class CustomMachineAxis
    {
        public string Label { get; set; } = "";
        public espMachineAxisType Type { get; set; }
        public double Ux { get; set; }
        public double Uy { get; set; }
        public double Uz { get; set; }
        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }
        public double LowerTravelLimit { get; set; }
        public double UpperTravelLimit { get; set; }
    }
}
