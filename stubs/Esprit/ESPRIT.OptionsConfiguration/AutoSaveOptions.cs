// Stand-in for the host API: the auto-save options (off; backups beside the document file).
namespace ESPRIT.OptionsConfiguration
{
    public partial class AutoSaveOptions
    {
        public bool AutoSaveEnabled { get; set; }
        public bool BackUpToFileFolder { get; set; } = true;
        public string BackUpFolder { get; set; } = "";
    }
}
