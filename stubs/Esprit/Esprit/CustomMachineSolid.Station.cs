// Stand-in for the host API: the station a turret's custom machine solid belongs to (020).
namespace Esprit
{
    public partial class CustomMachineSolid
    {
        public Station Station { get; set; }
    }
}
