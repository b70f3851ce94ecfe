// Stand-in for the host API: Esprit.IDocumentProperties, the document's file properties.
namespace Esprit
{
    public partial interface IDocumentProperties
    {
        string Path { get; }

        System.DateTime DateLastSaved { get; }
    }
}
