// Stand-in for the host API: a point object at the coordinates, not added to the document.
namespace Esprit
{
    public partial class Document
    {
        public Point GetPoint(double x, double y, double z) => new Point(x, y, z);
    }
}
