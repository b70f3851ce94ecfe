// Stand-in for the host API: how a work coordinate rotates.
namespace EspritConstants
{
    public enum espWorkCoordinateRotateType
    {
        espNoRotation = 0,
    }
}
