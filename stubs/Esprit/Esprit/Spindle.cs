// Stand-in for the host API: Esprit.Spindle, one spindle of a lathe machine setup.
using EspritConstants;

namespace Esprit
{
    public partial class Spindle
    {
        public string Name { get; set; } = "";
        public espSpindleType Type { get; set; }
    }
}
