// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterGraphicObjectMultiSelect, a control that picks document objects.
using System.Collections.Generic;

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterGraphicObjectMultiSelect : GuiItem
    {
        public List<TechInfo.DigitizeType> DigitizeTypes { get; } = new List<TechInfo.DigitizeType>();

        public bool HideCaption { get; set; }
    }
}
