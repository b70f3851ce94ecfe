// Stand-in for the host API: Esprit.Operation, a machining operation of the document.
using EspritConstants;

namespace Esprit
{
    public partial class Operation : GraphicObject
    {
        public override espGraphicObjectType GraphicObjectType { get => espGraphicObjectType.espOperation; set { } }

        public string Name { get; set; } = "";
    }
}
