// Stand-in for the host API: EspritSimulation.ISimuFixtures (a host collection, 1-based Item by number or Key).
using System.Collections;

namespace EspritSimulation
{
    public partial interface ISimuFixtures : IEnumerable
    {
        int Count { get; }

        SimuFixture this[object index] { get; }

        void Add(SimuFixture item);

        void Remove(object index);
    }
}
