// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterEnum, a technology page control.

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterEnum : GuiItem
    {
    }
}
