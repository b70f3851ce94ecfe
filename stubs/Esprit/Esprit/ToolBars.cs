// Stand-in for the host API: the application's toolbars (1-based; by name an unknown one throws
// ArgumentException).
namespace Esprit
{
    public partial class ToolBars : EspritCollection<ToolBar>
    {
        public ToolBar Add(string Name)
        {
            var toolBar = new ToolBar { Name = Name };
            Add(toolBar);
            return toolBar;
        }
    }
}
