// Stand-in for the host API: the object type of a solid.
using EspritConstants;

namespace Esprit
{
    public partial class Solid
    {
        public override espGraphicObjectType GraphicObjectType { get => espGraphicObjectType.espSolidModel; set { } }
    }
}
