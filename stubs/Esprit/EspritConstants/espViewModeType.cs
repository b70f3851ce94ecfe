// Stand-in for the host API: the display modes of a graphics window.
namespace EspritConstants
{
    public enum espViewModeType
    {
        espViewModeWire = 0,
        espViewModeHLR = 1,
        espViewModeShaded = 2,
        espViewModeRenderer = 3,
    }
}
