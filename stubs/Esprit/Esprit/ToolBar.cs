// Stand-in for the host API: a toolbar and its controls (1-based).
namespace Esprit
{
    public partial class ToolBar : EspritCollection<ToolBarControl>
    {
        public string Name { get; set; }

        public bool Visible { get; set; }

        public int Left { get; set; }

        public int Top { get; set; }
    }
}
