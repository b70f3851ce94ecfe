// Stand-in for the host API: Esprit.Solid as the interface ISolid.
namespace Esprit
{
    public partial class Solid : ISolid
    {
    }
}
