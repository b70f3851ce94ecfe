// Stand-in for the host API: EspritSimulation.SimuRotaryAxis (position in radians). A locked axis
// keeps its position.
namespace EspritSimulation
{
    public partial class SimuRotaryAxis : ISimuRotaryAxis
    {
        private double _position;

        public string Key { get; set; } = "";

        public bool Locked { get; set; }

        public double Position { get => _position; set { if (!Locked) _position = value; } }
    }
}
