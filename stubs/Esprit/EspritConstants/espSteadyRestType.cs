// Stand-in for the host API: the kinds of steady rest. espSTEADY2 is the spelling that
// OnTurretSteadyRest (019) uses for the on-turret kind, so it shares that value.
namespace EspritConstants
{
    public enum espSteadyRestType
    {
        espSteadyRestTypeIndependent = 1,
        espSteadyRestTypeOnTurret = 2,
        espSTEADY2 = 2,
    }
}
