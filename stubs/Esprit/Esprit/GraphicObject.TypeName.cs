// Stand-in for the host API: the type name every object reports ("Unknown" for none).
namespace Esprit
{
    public partial class GraphicObject
    {
        [NotSaved]
        public virtual string TypeName => GraphicObjectType == EspritConstants.espGraphicObjectType.espUnknown ? "Unknown" : GetType().Name;
    }
}
