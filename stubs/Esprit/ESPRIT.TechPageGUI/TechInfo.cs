// Stand-in for the host API: ESPRIT.TechPageGUI.TechInfo, a technology page: its groups (tabs).

namespace ESPRIT.TechPageGUI
{
    public partial class TechInfo
    {
        public enum DigitizeType
        {
            TechPageDigitizeTypePoint = 1,
            TechPageDigitizeTypeExistingPoint = 2,
        }

        public Groups Groups { get; } = new Groups();
    }
}
