// Stand-in for the host API: the colour the host gives new features.
namespace Esprit
{
    public partial class Configuration
    {
        public int DefaultFeatureColor { get; set; }
    }
}
