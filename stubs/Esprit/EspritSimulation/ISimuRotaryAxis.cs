// Stand-in for the host API: EspritSimulation.ISimuRotaryAxis (a host interface).
namespace EspritSimulation
{
    public partial interface ISimuRotaryAxis : ISimuAxis
    {
    }
}
