// Stand-in for the host API: Esprit.IDualApplication, the application's dual interface.
namespace Esprit
{
    public partial interface IDualApplication
    {
        Document Document { get; }

        object Ribbon { get; }
    }
}
