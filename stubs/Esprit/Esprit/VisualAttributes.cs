// Stand-in for the host API: the document's visual attributes (what is shown until removed).
namespace Esprit
{
    public partial class VisualAttributes : EspritCollection<VisualAttribute>
    {
    }
}
