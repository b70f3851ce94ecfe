// Stand-in for the host API: EspritSolids.SolidSurface. Keeps its type and faces; evaluating a
// surface is solid modelling, which only the real host does: the answers are empty.
using EspritGeometryBase;

namespace EspritSolids
{
    public partial class SolidSurface : ISolidSurface
    {
        public SolidSurfaceType SurfaceType { get; set; }

        public ISolidFaces SolidFaces { get; } = new SolidFaces();

        public IComPoint PointAlong(double u, double v) => null;

        public IComVector NormalAlong(double u, double v) => null;

        public object[] Evaluate(double u, double v, int uDerivatives, int vDerivatives) => new object[0];
    }
}
