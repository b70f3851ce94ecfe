// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterFileList, a technology page control.

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterFileList : GuiItem
    {
    }
}
