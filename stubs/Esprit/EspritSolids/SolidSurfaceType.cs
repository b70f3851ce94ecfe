// Stand-in for the host API: EspritSolids.SolidSurfaceType. The files use two spellings of the plane
// type (igPlaneSrfType, geoSurfacePlane); both have the same value.
namespace EspritSolids
{
    public enum SolidSurfaceType
    {
        geoSurfacePlane = 1,
        igPlaneSrfType = 1,
        geoSurfaceCylinder = 2,
        geoSurfaceCone = 3,
        geoSurfaceSphere = 4,
        geoSurfaceTorus = 5,
    }
}
