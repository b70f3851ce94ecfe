// Stand-in for the host API: the kinds of solid a simulation holds.
namespace EspritConstants
{
    public enum espSimSolidType
    {
        espSimSolidPart = 0,
        espSimSolidStock = 1,
    }
}
