// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterFontPicker, a technology page control.

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterFontPicker : GuiItem
    {
    }
}
