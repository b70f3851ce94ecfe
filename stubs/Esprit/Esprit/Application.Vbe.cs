// Stand-in for the host API: the application's VBA editor (an editor with no projects), its
// temporary folder and its toolbars.
namespace Esprit
{
    public partial class Application
    {
        private ToolBars _toolBars;
        private Microsoft.Vbe.Interop.VBE _vbe;

        public object VBE => _vbe ?? (_vbe = new Microsoft.Vbe.Interop.VBE());

        public string TempDir => System.IO.Path.GetTempPath();

        public ToolBars ToolBars => _toolBars ?? (_toolBars = new ToolBars());
    }
}
