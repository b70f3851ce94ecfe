// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterDBControl, a technology page control.

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterDBControl : GuiItem
    {
    }
}
