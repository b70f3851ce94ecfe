// Stand-in for the host API: ESPRIT.TechPageGUI.TechParameterXYZSelect, a point control (X, Y and optionally Z).

namespace ESPRIT.TechPageGUI
{
    public partial class TechParameterXYZSelect : GuiItem
    {
        public enum ValueCalculationStyle
        {
            GivenCoordinate = 0,
        }

        public ValueCalculationStyle CalculationStyle { get; set; }

        public bool EnableZ { get; set; } = true;
    }
}
