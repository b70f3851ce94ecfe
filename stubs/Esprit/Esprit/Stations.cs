// Stand-in for the host API: Esprit.Stations, the stations of a turret.
namespace Esprit
{
    public partial class Stations : EspritCollection<Station>
    {
    }
}
