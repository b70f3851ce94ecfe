// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterText, a technology page control.

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterText : GuiItem
    {
    }
}
