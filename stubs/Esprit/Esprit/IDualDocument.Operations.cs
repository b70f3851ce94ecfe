// Stand-in for the host API: the operations of a document through its dual interface.
namespace Esprit
{
    public partial interface IDualDocument
    {
        Operations Operations { get; }
    }
}
