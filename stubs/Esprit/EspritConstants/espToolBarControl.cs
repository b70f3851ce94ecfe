// Stand-in for the host API: the kinds of toolbar controls.
namespace EspritConstants
{
    public enum espToolBarControl
    {
        espToolBarControlButton = 0,
        espToolBarControlSeparator = 1,
    }
}
