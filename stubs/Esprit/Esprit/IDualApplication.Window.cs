// Stand-in for the host API: the application's main window handle through its dual interface.
namespace Esprit
{
    public partial interface IDualApplication
    {
        int HWND { get; }
    }
}
