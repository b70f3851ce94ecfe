// Stand-in for the host API: where a tool sits on the machine (turret and station) and its length.
namespace EspritTechnology
{
    public partial class Tool
    {
        public int TurretID { get; set; }

        public int StationID { get; set; }

        public double ToolLength { get; set; }
    }
}
