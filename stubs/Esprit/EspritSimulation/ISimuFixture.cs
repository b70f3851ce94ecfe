// Stand-in for the host API: EspritSimulation.ISimuFixture (a host interface).
namespace EspritSimulation
{
    public partial interface ISimuFixture : ISimuSolid
    {
    }
}
