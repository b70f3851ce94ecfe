// Stand-in for the host API: the solids of a document through its dual interface.
namespace Esprit
{
    public partial interface IDualDocument
    {
        Solids Solids { get; }
    }
}
