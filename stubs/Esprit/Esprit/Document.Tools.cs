// Stand-in for the host API: the document's tools (saved in the document file as a Tools element).
namespace Esprit
{
    public partial class Document
    {
        private EspritTools.Tools _documentTools;

        public EspritTools.Tools Tools => _documentTools ?? (_documentTools = new EspritTools.Tools());
    }
}
