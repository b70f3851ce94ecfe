// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterToolControl, a technology page control.

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterToolControl : GuiItem
    {
    }
}
