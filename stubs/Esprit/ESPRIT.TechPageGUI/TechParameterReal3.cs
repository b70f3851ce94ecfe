// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterReal3, a technology page control.

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterReal3 : GuiItem
    {
    }
}
