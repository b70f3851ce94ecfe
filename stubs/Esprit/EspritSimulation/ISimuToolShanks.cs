// Stand-in for the host API: EspritSimulation.ISimuToolShanks (a host collection, 1-based Item by number or Key).
using System.Collections;

namespace EspritSimulation
{
    public partial interface ISimuToolShanks : IEnumerable
    {
        int Count { get; }

        ISimuToolShank this[object index] { get; }

        void Add(ISimuToolShank item);

        void Remove(object index);
    }
}
