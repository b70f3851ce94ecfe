// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterInteger, a technology page control.

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterInteger : GuiItem
    {
    }
}
