// Stand-in for the host API: the machining type of a document. Several spellings of one member,
// as the files use them, share one value.
namespace EspritConstants
{
    public enum espMachiningType
    {
        espMill = 0,
        espMillType = 0,
        espMACHINING_MILL = 0,
        espMachiningTypeMilling = 0,
        espLathe = 1,
        espTurn = 1,
        espLatheType = 1,
        espTurnMillComplete = 2,
        espMachiningTypeTurnMill = 2,
        espTurningMilling = 2,
        espRouter = 3,
        espEDM = 4,
        espEDM_Wire = 4,
        espEDMType = 4,
    }
}
