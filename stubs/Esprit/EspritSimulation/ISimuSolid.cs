// Stand-in for the host API: EspritSimulation.ISimuSolid (a solid of the simulation: fixture, clamp,
// stock, tool, holder, shank).
namespace EspritSimulation
{
    public partial interface ISimuSolid
    {
        string Key { get; set; }

        int Color { get; set; }

        bool Enabled { get; set; }

        bool Visible { get; set; }

        int Transparency { get; set; }
    }
}
