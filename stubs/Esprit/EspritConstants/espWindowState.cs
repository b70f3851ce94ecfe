// Stand-in for the host API: the states of a window. Several spellings of one member share one value.
namespace EspritConstants
{
    public enum espWindowState
    {
        espWindowStateNormal = 0,
        espNormal = 0,
        espWindowStateMinimized = 1,
        espMinimized = 1,
        espWindowStateMaximized = 2,
        espMaximized = 2,
    }
}
