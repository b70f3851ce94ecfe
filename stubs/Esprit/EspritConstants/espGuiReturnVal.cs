// Stand-in for the host API: what a host dialog returns. No file names a member.
namespace EspritConstants
{
    public enum espGuiReturnVal
    {
    }
}
