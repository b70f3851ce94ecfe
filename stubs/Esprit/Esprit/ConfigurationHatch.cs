// Stand-in for the host API: the configured hatch spacing.
namespace Esprit
{
    public partial class ConfigurationHatch
    {
        public double Step { get; set; } = 1;
    }
}
