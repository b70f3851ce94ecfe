// Stand-in for the host API: EspritSolids.SolidVertices, the in-memory collection behind ISolidVertices.
using Esprit;

namespace EspritSolids
{
    public partial class SolidVertices : EspritCollection<SolidVertex>, ISolidVertices
    {
        SolidVertex ISolidVertices.this[int index] => this[(object)index];
    }
}
