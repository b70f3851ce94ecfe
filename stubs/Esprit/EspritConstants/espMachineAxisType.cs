// Stand-in for the host API: the kinds of custom machine axis.
namespace EspritConstants
{
    public enum espMachineAxisType
    {
        espLinear = 0,
        espRotational = 1,
        espLinearMI = 2,
        espGeneralRotational = 3,
    }
}
