// Stand-in for the host API: the project manager tabs that add-ins add to the application.
using System.Collections.Generic;

namespace Esprit
{
    public partial class Application
    {
        /// <summary>Host side: the tabs added, in order.</summary>
        public List<PMTab> PMTabs { get; } = new List<PMTab>();

        /// <summary>Adds a project manager tab that shows the window hwnd.</summary>
        public PMTab AddPMTab(int hwnd, string caption, int icon, string toolTip = null)
        {
            var tab = new PMTab { HWND = hwnd, Caption = caption, Icon = icon, ToolTip = toolTip };
            PMTabs.Add(tab);
            return tab;
        }
    }
}
