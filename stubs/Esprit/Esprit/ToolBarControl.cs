// Stand-in for the host API: a control of a toolbar (a button running a command, or a separator).
using EspritConstants;

namespace Esprit
{
    public partial class ToolBarControl
    {
        public espToolBarControl Type { get; set; }

        public int Command { get; set; }

        public string Name { get; set; }
    }
}
