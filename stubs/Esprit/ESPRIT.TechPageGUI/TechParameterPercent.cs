// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterPercent, a technology page control.

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterPercent : GuiItem
    {
    }
}
