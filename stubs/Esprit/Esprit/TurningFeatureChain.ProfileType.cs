// Stand-in for the host API: whether a turning feature chain is a profile or a groove.
namespace Esprit
{
    public partial class TurningFeatureChain
    {
        public EspritConstants.espTurningFeatureProfileType ProfileType { get; set; }
    }
}
