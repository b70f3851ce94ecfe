// Stand-in for the host API: EspritSimulation.ISimuLinearAxis (a host interface).
namespace EspritSimulation
{
    public partial interface ISimuLinearAxis : ISimuAxis
    {
    }
}
