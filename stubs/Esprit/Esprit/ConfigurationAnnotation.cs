// Stand-in for the host API: the configured annotation text (font and line spacing).
namespace Esprit
{
    public partial class ConfigurationAnnotation
    {
        public ConfigurationFont Font { get; } = new ConfigurationFont();
        public double HeightSpacing { get; set; } = 1;
    }
}
