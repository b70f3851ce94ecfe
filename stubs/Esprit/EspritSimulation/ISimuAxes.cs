// Stand-in for the host API: EspritSimulation.ISimuAxes (a host collection, 1-based Item by number or Key).
using System.Collections;

namespace EspritSimulation
{
    public partial interface ISimuAxes : IEnumerable
    {
        int Count { get; }

        ISimuAxis this[object index] { get; }

        void Add(ISimuAxis item);

        void Remove(object index);
    }
}
