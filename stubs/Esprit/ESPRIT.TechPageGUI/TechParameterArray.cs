// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterArray, a technology page control.

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterArray : GuiItem
    {
    }
}
