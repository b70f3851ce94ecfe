// Stand-in for the host API: the application's VBA editor and temporary folder.
namespace Esprit
{
    public partial interface IDualApplication
    {
        object VBE { get; }

        string TempDir { get; }
    }
}
