// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterReal2, a technology page control.

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterReal2 : GuiItem
    {
    }
}
