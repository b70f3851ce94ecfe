// Stand-in for the host API: the shank types of milling tools.
namespace EspritConstants
{
    public enum espToolMillShankType
    {
        espCustomShank = 2,
    }
}
