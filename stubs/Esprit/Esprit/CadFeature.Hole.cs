// Stand-in for the host API: a CAD feature's hole values (a feature with a diameter is a hole),
// its position, its axis and the pattern it belongs to (saved with its CAD file).
namespace Esprit
{
    public partial class CadFeature
    {
        public double Diameter { get; set; }

        public double Depth { get; set; }

        public double X { get; set; }

        public double Y { get; set; }

        public double Z { get; set; }

        /// <summary>The hole's axis, pointing out of the hole (+Z unless set).</summary>
        public double AxisX { get; set; }

        public double AxisY { get; set; }

        public double AxisZ { get; set; } = 1;

        /// <summary>The name of the pattern the feature belongs to ("": none).</summary>
        public string Pattern { get; set; } = "";
    }
}
