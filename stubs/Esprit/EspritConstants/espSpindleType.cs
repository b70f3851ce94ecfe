// Stand-in for the host API: the kinds of spindle of a lathe machine setup.
namespace EspritConstants
{
    public enum espSpindleType
    {
        espMainSpindle = 0,
        espSubSpindle = 1,
        espTurretMountedSpindle = 2,
    }
}
