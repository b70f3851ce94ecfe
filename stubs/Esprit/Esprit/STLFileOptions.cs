// Stand-in for the host API: the options for reading STL files.
namespace Esprit
{
    public partial class STLFileOptions
    {
        public bool AutoScale { get; set; } = true;
    }
}
