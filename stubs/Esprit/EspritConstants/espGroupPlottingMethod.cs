// Stand-in for the host API: how the group display plots grouped surfaces.
namespace EspritConstants
{
    public enum espGroupPlottingMethod
    {
        espZebra = 2,
    }
}
