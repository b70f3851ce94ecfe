// Stand-in for the host API: EspritSimulation.ISimuAssemblies (a host collection, 1-based Item by number or Key).
using System.Collections;

namespace EspritSimulation
{
    public partial interface ISimuAssemblies : IEnumerable
    {
        int Count { get; }

        SimuAssembly this[object index] { get; }

        void Add(SimuAssembly item);

        void Remove(object index);
    }
}
