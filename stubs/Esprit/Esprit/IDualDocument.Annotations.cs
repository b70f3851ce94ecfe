// Stand-in for the host API: the annotations of a document through its dual interface.
namespace Esprit
{
    public partial interface IDualDocument
    {
        Annotations Annotations { get; }
    }
}
