// Stand-in for the host API: EspritSort.espZigZagSortStartCorner (the corner a zig-zag sort starts at).
namespace EspritSort
{
    public enum espZigZagSortStartCorner
    {
        espZigZagLowerLeft = 0,
        espZigZagLowerRight = 1,
        espZigZagUpperLeft = 2,
        espZigZagUpperRight = 3,
    }
}
