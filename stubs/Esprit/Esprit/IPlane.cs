// Stand-in for the host API: a plane of the document.
namespace Esprit
{
    public partial interface IPlane
    {
        Document Document { get; }

        string Name { get; set; }

        bool IsWork { get; set; }

        void Activate();
    }
}
