// Stand-in for the host API: the members of a geometry matrix (origin P, axes U, V, W).
namespace EspritGeometryBase
{
    public partial interface IComMatrix
    {
        IComPoint P { get; set; }
        IComVector U { get; set; }
        IComVector V { get; set; }
        IComVector W { get; set; }
        IComMatrix Inverse();
        ComGeoBase Clone();
    }
}
