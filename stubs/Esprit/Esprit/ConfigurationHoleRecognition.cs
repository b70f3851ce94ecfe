// Stand-in for the host API: Esprit.ConfigurationHoleRecognition, the diameter range of the hole
// recognition (in the document's unit).
namespace Esprit
{
    public partial class ConfigurationHoleRecognition
    {
        public double MinDiameter { get; set; }

        public double MaxDiameter { get; set; } = 100;
    }
}
