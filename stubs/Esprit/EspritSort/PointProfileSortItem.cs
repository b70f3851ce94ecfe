// Stand-in for the host API: EspritSort.PointProfileSortItem (a host structure): one point to sort,
// with the caller's token.
namespace EspritSort
{
    public partial struct PointProfileSortItem
    {
        public int Token;
        public double X;
        public double Y;
    }
}
