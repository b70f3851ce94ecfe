// Stand-in for the host API: Esprit.Spindles, the spindles of a lathe machine setup.
namespace Esprit
{
    public partial class Spindles : EspritCollection<Spindle>
    {
    }
}
