// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterEnumReal, a technology page control.

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterEnumReal : GuiItem
    {
    }
}
