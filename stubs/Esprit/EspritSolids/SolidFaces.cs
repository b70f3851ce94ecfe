// Stand-in for the host API: EspritSolids.SolidFaces, the in-memory collection behind ISolidFaces.
using Esprit;

namespace EspritSolids
{
    public partial class SolidFaces : EspritCollection<SolidFace>, ISolidFaces
    {
        SolidFace ISolidFaces.this[int index] => this[(object)index];
    }
}
