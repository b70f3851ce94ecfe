// Stand-in for the host API: whether a document object is in the selection group, and the name
// of its type as the user interface shows it.
namespace Esprit
{
    public partial interface IGraphicObject
    {
        bool Grouped { get; set; }

        string GuiTypeName { get; }
    }
}
