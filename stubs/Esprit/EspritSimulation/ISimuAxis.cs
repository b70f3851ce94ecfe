// Stand-in for the host API: EspritSimulation.ISimuAxis (an axis of a simulation assembly).
namespace EspritSimulation
{
    public partial interface ISimuAxis
    {
        string Key { get; set; }

        double Position { get; set; }

        bool Locked { get; set; }
    }
}
