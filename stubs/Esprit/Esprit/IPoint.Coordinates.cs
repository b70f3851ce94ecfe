// Stand-in for the host API: a point's coordinates.
namespace Esprit
{
    public partial interface IPoint
    {
        double X { get; set; }
        double Y { get; set; }
        double Z { get; set; }
    }
}
