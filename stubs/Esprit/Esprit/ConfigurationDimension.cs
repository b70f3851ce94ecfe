// Stand-in for the host API: the configured dimension sizes.
namespace Esprit
{
    public partial class ConfigurationDimension
    {
        public double ArrowHeight { get; set; } = 1;
        public double ArrowWidth { get; set; } = 0.5;
        public double DatumDistance { get; set; } = 1;
        public double LeaderDistance { get; set; } = 1;
        public double ToleranceMinus { get; set; }
        public double TolerancePlus { get; set; }
        public double WitnessDistance { get; set; } = 1;
        public double WitnessExtentDistance { get; set; } = 1;
    }
}
