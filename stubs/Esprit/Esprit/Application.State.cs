// Stand-in for the host API: the application's version, caption, licensed options and the
// processing flags add-ins set while they work.
namespace Esprit
{
    public partial class Application
    {
        public int MajorVersion { get; set; } = 1;
        public int MinorVersion { get; set; }
        public int ReleaseNumber { get; set; }
        public int BuildNumber { get; set; }

        /// <summary>The main window's title: the program name and the document's name in brackets.</summary>
        public string Caption => "CAM - [" + (Document?.Name ?? "") + "]";

        /// <summary>The host's licence check: the stand-in licenses no option.</summary>
        public bool OptionLicensed(int Option) => false;

        public bool CommandProcessingState { get; set; }
        public bool Processing { get; set; }
    }
}
