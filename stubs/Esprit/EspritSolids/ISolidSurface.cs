// Stand-in for the host API: EspritSolids.ISolidSurface (a host interface).
using EspritGeometryBase;

namespace EspritSolids
{
    public partial interface ISolidSurface
    {
        SolidSurfaceType SurfaceType { get; }

        ISolidFaces SolidFaces { get; }

        IComPoint PointAlong(double u, double v);

        IComVector NormalAlong(double u, double v);

        object[] Evaluate(double u, double v, int uDerivatives, int vDerivatives);
    }
}
