// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterReal, a technology page control.

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterReal : GuiItem
    {
    }
}
