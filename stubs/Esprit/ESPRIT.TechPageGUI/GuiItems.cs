// Stand-in for the host API: ESPRIT.TechPageGUI.GuiItems, the controls of a group or sub-group, in order (0-based).
using System.Collections.Generic;

namespace ESPRIT.TechPageGUI
{
    public partial class GuiItems : List<GuiItem>
    {
    }
}
