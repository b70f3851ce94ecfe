// Stand-in for the host API: the selection group and the pick method of a document through its
// dual interface.
namespace Esprit
{
    public partial interface IDualDocument
    {
        Group Group { get; }

        object GetAnyElement(string Prompt, object Filter = null);
    }
}
