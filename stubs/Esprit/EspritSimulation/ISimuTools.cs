// Stand-in for the host API: EspritSimulation.ISimuTools (a host collection, 1-based Item by number or Key).
using System.Collections;

namespace EspritSimulation
{
    public partial interface ISimuTools : IEnumerable
    {
        int Count { get; }

        ISimuTool this[object index] { get; }

        void Add(ISimuTool item);

        void Remove(object index);
    }
}
