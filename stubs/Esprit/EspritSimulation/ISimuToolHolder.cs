// Stand-in for the host API: EspritSimulation.ISimuToolHolder (a host interface).
namespace EspritSimulation
{
    public partial interface ISimuToolHolder : ISimuSolid
    {
    }
}
