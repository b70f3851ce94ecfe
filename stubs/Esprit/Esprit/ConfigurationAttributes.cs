// Stand-in for the host API: the default display attributes the configuration holds for one
// kind of object (colour, line type, line weight).
using EspritConstants;

namespace Esprit
{
    public partial class ConfigurationAttributes
    {
        public int Color { get; set; }
        public espLineType LineType { get; set; }
        public espLineWeight LineWeight { get; set; }
    }
}
