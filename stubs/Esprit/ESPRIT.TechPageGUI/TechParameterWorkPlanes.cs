// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterWorkPlanes, a technology page control.

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterWorkPlanes : GuiItem
    {
    }
}
