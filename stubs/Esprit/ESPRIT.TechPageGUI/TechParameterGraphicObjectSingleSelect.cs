// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterGraphicObjectSingleSelect, a control that picks document objects.
using System.Collections.Generic;

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterGraphicObjectSingleSelect : GuiItem
    {
        public List<TechInfo.DigitizeType> DigitizeTypes { get; } = new List<TechInfo.DigitizeType>();

        public bool HideCaption { get; set; }
    }
}
