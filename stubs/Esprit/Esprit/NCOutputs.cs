// Stand-in for the host API: Esprit.NCOutputs, the NC outputs of a machine setup.
namespace Esprit
{
    public partial class NCOutputs : EspritCollection<NCOutput>
    {
    }
}
