// Stand-in for the host API: Esprit.PMTab, a tab of the host's project manager that shows a
// window of an add-in.
namespace Esprit
{
    public partial class PMTab
    {
        /// <summary>The window shown in the tab.</summary>
        public int HWND { get; set; }

        public string Caption { get; set; }

        public int Icon { get; set; }

        public string ToolTip { get; set; }
    }
}
