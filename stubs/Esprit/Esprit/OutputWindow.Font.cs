// Stand-in for the host API: the output window's font (standard output keeps none).
using EspritConstants;

namespace Esprit
{
    public partial class OutputWindow
    {
        public string FontFamily { get; set; } = "";

        public double FontSize { get; set; }

        public espFontStyle FontStyle { get; set; }

        public espFontWeight FontWeight { get; set; } = espFontWeight.espFontWeightNormal;
    }
}
