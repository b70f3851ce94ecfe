// Stand-in for the host API: EspritSimulation.ISimuToolShank (a host interface).
namespace EspritSimulation
{
    public partial interface ISimuToolShank : ISimuSolid
    {
    }
}
