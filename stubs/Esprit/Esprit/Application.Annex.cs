// Stand-in for the host API: the application's configuration, menus, windows, tools, main
// window handle and ribbon.
using System;

namespace Esprit
{
    public partial class Application : IDualApplication
    {
        private Configuration _configuration;
        private EspritMenus.Menus _menus;
        private Windows _windows;
        private EspritTools.Tools _tools;

        public Configuration Configuration => _configuration ?? (_configuration = new Configuration());

        public EspritMenus.Menus Menus => _menus ?? (_menus = new EspritMenus.Menus());

        public Windows Windows => _windows ?? (_windows = new Windows());

        public EspritTools.Tools Tools => _tools ?? (_tools = new EspritTools.Tools());

        /// <summary>The main window's handle (none in the stand-in).</summary>
        public int HWND => 0;

        private ESPRIT.NetApi.Ribbon.Ribbon _ribbon;

        /// <summary>The .NET ribbon: its tabs, groups and buttons, in memory.</summary>
        public object Ribbon => _ribbon ?? (_ribbon = new ESPRIT.NetApi.Ribbon.Ribbon());
    }
}
