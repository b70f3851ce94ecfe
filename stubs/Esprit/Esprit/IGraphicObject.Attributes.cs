// Stand-in for the host API: what every document object offers through IGraphicObject (display
// attributes, custom properties, its document).
using EspritConstants;

namespace Esprit
{
    public partial interface IGraphicObject
    {
        int Color { get; set; }
        Layer Layer { get; set; }
        espLineType LineType { get; set; }
        espLineWeight LineWeight { get; set; }
        EspritProperties.CustomProperties CustomProperties { get; }
        Document Document { get; }
    }
}
