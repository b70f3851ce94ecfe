// Stand-in for the host API: the document's visual attributes.
namespace Esprit
{
    public partial class Document
    {
        [NotSaved]
        public VisualAttributes VisualAttributes { get; } = new VisualAttributes();
    }
}
