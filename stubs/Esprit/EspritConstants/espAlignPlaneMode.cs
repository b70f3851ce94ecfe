// Stand-in for the host API: EspritConstants.espAlignPlaneMode (which way AlignPlane maps coordinates).
namespace EspritConstants
{
    public enum espAlignPlaneMode
    {
        espPlaneToGlobal = 0,
        espGlobalToPlane = 1,
        espAlignPlaneXYZToUVW = 2,
    }
}
