// Stand-in for the host API: the members every bounded curve offers.
namespace EspritGeometryBase
{
    public partial interface IComCurve
    {
        IComPoint ExtremityPoint(geoExtremityType extremity);
        IComVector ExtremityTangent(geoExtremityType extremity);
        IComPoint SnapPoint(geoSnapType snap);
        double Length { get; }
        ComGeoBase Clone();
        void DeleteObject();
    }
}
