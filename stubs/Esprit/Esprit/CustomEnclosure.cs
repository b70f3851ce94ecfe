// Stand-in for the host API: Esprit.CustomEnclosure, a fixed housing of a lathe machine setup
// and the solids it carries.
namespace Esprit
{
    public partial class CustomEnclosure
    {
        public CustomMachineSolids CustomMachineSolids { get; } = new CustomMachineSolids();
    }
}
