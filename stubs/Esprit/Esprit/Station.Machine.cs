// Stand-in for the host API: the part of Esprit.Station that the machine definition (020) reads and
// writes: its ID, name and whether it has an automatic tool changer.
namespace Esprit
{
    public partial class Station
    {
        public int StationID { get; set; }

        public string Name { get; set; } = "";

        public bool AutoToolChanger { get; set; }
    }
}
