// Stand-in for the host API: Esprit.CustomSpindle, a custom spindle and its machine solids.
namespace Esprit
{
    public partial class CustomSpindle
    {
        public CustomMachineSolids CustomMachineSolids { get; } = new CustomMachineSolids();
    }
}
