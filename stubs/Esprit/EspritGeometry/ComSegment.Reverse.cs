// Stand-in for the host API: reversing a segment's direction (its start and end points swap).
namespace EspritGeometry
{
    public partial class ComSegment
    {
        public void Reverse()
        {
            var start = StartPoint;
            StartPoint = EndPoint;
            EndPoint = start;
        }
    }
}
