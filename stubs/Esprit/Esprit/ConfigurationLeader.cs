// Stand-in for the host API: the configured leader arrow size.
namespace Esprit
{
    public partial class ConfigurationLeader
    {
        public double ArrowHeight { get; set; } = 1;
        public double ArrowWidth { get; set; } = 0.5;
    }
}
