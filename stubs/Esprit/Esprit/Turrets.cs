// Stand-in for the host API: Esprit.Turrets, the turrets of a lathe machine setup.
namespace Esprit
{
    public partial class Turrets : EspritCollection<Turret>
    {
    }
}
