// Stand-in for the host API: ESPRIT.TechPageGUI.GuiItem, a control of a technology page, bound to technology parameters by CL code.

namespace ESPRIT.TechPageGUI
{
    public partial class GuiItem
    {
        public string Name { get; set; }

        public GuiParameters Parameters { get; } = new GuiParameters();
    }
}
