// Stand-in for the host API: EspritSimulation.SimuLinearAxis. A locked axis keeps its position.
namespace EspritSimulation
{
    public partial class SimuLinearAxis : ISimuLinearAxis
    {
        private double _position;

        public string Key { get; set; } = "";

        public bool Locked { get; set; }

        public double Position { get => _position; set { if (!Locked) _position = value; } }
    }
}
