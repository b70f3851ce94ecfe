// Stand-in for the host API: the members of a geometry point.
namespace EspritGeometryBase
{
    public partial interface IComPoint
    {
        double X { get; set; }
        double Y { get; set; }
        double Z { get; set; }
        void SetXyz(double X, double Y, double Z);
        void GetXyz(ref double X, ref double Y, ref double Z);
        bool IsSame(IComPoint point);
        bool IsSameTolerance(IComPoint point, double tolerance);
        double DistanceTo(IComPoint point);
        void AddVector(IComVector vector, double multiplier);
        void Transform(IComMatrix matrix);
        ComGeoBase Clone();
    }
}
