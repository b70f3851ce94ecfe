// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterZFromPlane, a technology page control.

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterZFromPlane : GuiItem
    {
    }
}
