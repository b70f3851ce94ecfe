// Stand-in for the host API: the hole recognition settings of the configuration.
namespace Esprit
{
    public partial class Configuration
    {
        public ConfigurationHoleRecognition ConfigurationHoleRecognition { get; } = new ConfigurationHoleRecognition();
    }
}
