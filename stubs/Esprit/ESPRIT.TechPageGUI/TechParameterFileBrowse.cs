// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterFileBrowse, a technology page control.

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterFileBrowse : GuiItem
    {
    }
}
