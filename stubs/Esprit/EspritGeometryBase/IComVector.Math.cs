// Stand-in for the host API: the members of a geometry vector.
namespace EspritGeometryBase
{
    public partial interface IComVector
    {
        double X { get; set; }
        double Y { get; set; }
        double Z { get; set; }
        double Length { get; }
        void SetXyz(double X, double Y, double Z);
        void GetXyz(ref double X, ref double Y, ref double Z);
        void Normalize();
        void Reverse();
        void Scale(double factor);
        bool IsSame(IComVector vector);
        bool IsSameTolerance(IComVector vector, double tolerance);
        void Transform(IComMatrix matrix);
        ComGeoBase Clone();
    }
}
