// Stand-in for the host API: EspritSolids.SolidFins, the in-memory collection behind ISolidFins.
using Esprit;

namespace EspritSolids
{
    public partial class SolidFins : EspritCollection<SolidFin>, ISolidFins
    {
        SolidFin ISolidFins.this[int index] => this[(object)index];
    }
}
