// Stand-in for the host API: the features of a CAD file.
namespace Esprit
{
    public partial class CadFile
    {
        public CadFeatures CadFeatures { get; } = new CadFeatures();
    }
}
