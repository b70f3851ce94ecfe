// Stand-in for the host API: the members of an unbounded geometry line.
namespace EspritGeometryBase
{
    public partial interface IComLine
    {
        IComPoint Point { get; set; }
        IComVector Vector { get; set; }
        ComGeoBase Clone();
    }
}
