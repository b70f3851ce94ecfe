// Stand-in for the host API: Esprit.Station, a tool station of a turret.
namespace Esprit
{
    public partial class Station
    {
        public double ToolPositionX { get; set; }

        public double ToolPositionY { get; set; }

        public double ToolPositionZ { get; set; }
    }
}
