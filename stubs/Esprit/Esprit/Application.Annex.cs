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

        private System.Windows.Forms.Form _mainWindow;

        /// <summary>
        /// The main window's handle: a hidden window of the stand-in, made when first asked for, so
        /// that forms can be shown owned by it (0 where no window can be made, e.g. no display).
        /// </summary>
        public int HWND
        {
            get
            {
                try
                {
                    if (_mainWindow == null) _mainWindow = new System.Windows.Forms.Form { ShowInTaskbar = false, Text = "Host" };
                    return _mainWindow.Handle.ToInt32();
                }
                catch (Exception)
                {
                    return 0;
                }
            }
        }

        private ESPRIT.NetApi.Ribbon.Ribbon _ribbon;

        /// <summary>The .NET ribbon: its tabs, groups and buttons, in memory.</summary>
        public object Ribbon => _ribbon ?? (_ribbon = new ESPRIT.NetApi.Ribbon.Ribbon());
    }
}
