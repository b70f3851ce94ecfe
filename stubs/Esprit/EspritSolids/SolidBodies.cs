// Stand-in for the host API: EspritSolids.SolidBodies, the in-memory collection behind ISolidBodies.
using Esprit;

namespace EspritSolids
{
    public partial class SolidBodies : EspritCollection<SolidBody>, ISolidBodies
    {
        SolidBody ISolidBodies.this[int index] => this[(object)index];
    }
}
