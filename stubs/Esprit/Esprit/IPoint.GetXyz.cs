// Stand-in for the host API: reading a point's three coordinates at once.
namespace Esprit
{
    public partial interface IPoint
    {
        void GetXyz(ref double X, ref double Y, ref double Z);
    }

    public partial class Point
    {
        public void GetXyz(ref double X, ref double Y, ref double Z) { X = this.X; Y = this.Y; Z = this.Z; }
    }
}
