// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterMultiLineText, a multi-line text control.

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterMultiLineText : GuiItem
    {
        public bool HideCaption { get; set; }

        public int Height { get; set; }

        public int MaxLines { get; set; }

        public bool vScrollBar { get; set; }
    }
}
