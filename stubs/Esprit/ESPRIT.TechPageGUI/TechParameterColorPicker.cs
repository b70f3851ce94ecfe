// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterColorPicker, a technology page control.

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterColorPicker : GuiItem
    {
    }
}
