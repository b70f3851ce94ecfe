// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterEDMCutSettingsGrid, a technology page control.

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterEDMCutSettingsGrid : GuiItem
    {
    }
}
