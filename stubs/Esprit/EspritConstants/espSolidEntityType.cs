// Stand-in for the host API: the kind of surface a solid face lies on.
namespace EspritConstants
{
    public enum espSolidEntityType
    {
        espSolidEntityUnknown = 0,
        espPlane = 1,
        espCylinder = 2,
        espCone = 3,
        espSphere = 4,
        espTorus = 5,
    }
}
