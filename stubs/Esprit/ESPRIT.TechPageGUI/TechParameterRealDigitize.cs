// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterRealDigitize, a number control whose value can be digitized.
using System.Collections.Generic;

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterRealDigitize : GuiItem
    {
        public enum CalculationType
        {
            X_coord_of_a_digitized_point = 0,
            Y_coord_of_a_digitized_point = 1,
            Z_coord_of_a_digitized_point = 2,
        }

        public CalculationType CalulationStyle { get; set; }

        public List<TechInfo.DigitizeType> DigitizeTypes { get; } = new List<TechInfo.DigitizeType>();
    }
}
