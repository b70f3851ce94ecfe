// Stand-in for the host API: EspritConstants.espSyncPlacement (where a synchronization node sits).
namespace EspritConstants
{
    public enum espSyncPlacement
    {
        espSyncElement = 0,
        espSyncBeginProgram = 1,
        espSyncProgramEnd = 2,
    }
}
