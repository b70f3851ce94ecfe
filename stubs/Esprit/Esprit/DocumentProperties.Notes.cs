// Stand-in for the host API: the document's notes text and the version of the program that
// saved it last ("major.minor.release.build").
namespace Esprit
{
    public partial class DocumentProperties
    {
        public string Notes { get; set; } = "";

        public string BuildLastSaved { get; set; } = "";
    }
}
