// Stand-in for the host API: the machining mode of a document.
namespace EspritConstants
{
    public enum espMachiningMode
    {
        espMillMachining = 0,
        espLatheMachining = 1,
        espMillTurnMachining = 2,
        espWEDM = 3,
        espEDM = 4,
    }
}
