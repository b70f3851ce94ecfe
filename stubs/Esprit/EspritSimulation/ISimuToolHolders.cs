// Stand-in for the host API: EspritSimulation.ISimuToolHolders (a host collection, 1-based Item by number or Key).
using System.Collections;

namespace EspritSimulation
{
    public partial interface ISimuToolHolders : IEnumerable
    {
        int Count { get; }

        ISimuToolHolder this[object index] { get; }

        void Add(ISimuToolHolder item);

        void Remove(object index);
    }
}
