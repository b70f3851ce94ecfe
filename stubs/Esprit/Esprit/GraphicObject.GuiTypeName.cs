// Stand-in for the host API: the name of an object's type as the user interface shows it.
namespace Esprit
{
    public partial class GraphicObject
    {
        [NotSaved]
        public virtual string GuiTypeName => TypeName;
    }
}
