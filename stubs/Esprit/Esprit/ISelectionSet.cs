// Stand-in for the host API: Esprit.ISelectionSet (a host interface).
namespace Esprit
{
    public partial interface ISelectionSet
    {
        int Count { get; }

        void Remove(object index);
    }
}
