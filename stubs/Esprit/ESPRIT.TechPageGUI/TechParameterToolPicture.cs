// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterToolPicture, a technology page control.

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterToolPicture : GuiItem
    {
    }
}
