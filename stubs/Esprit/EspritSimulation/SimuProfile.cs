// Stand-in for the host API: EspritSimulation.SimuProfile, the curves of a profile (1-based).
using Esprit;
using EspritGeometryBase;

namespace EspritSimulation
{
    public partial class SimuProfile : EspritCollection<ComGeoBase>
    {
    }
}
