// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterEnumRealDigitize, a choice-and-number control whose number can be digitized.
using System.Collections.Generic;

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterEnumRealDigitize : GuiItem
    {
        public TechParameterRealDigitize.CalculationType CalulationStyle { get; set; }

        public List<TechInfo.DigitizeType> DigitizeTypes { get; } = new List<TechInfo.DigitizeType>();
    }
}
