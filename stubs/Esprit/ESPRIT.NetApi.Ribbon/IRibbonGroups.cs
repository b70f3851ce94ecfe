// Stand-in for the host API: ESPRIT.NetApi.Ribbon.IRibbonGroups, a tab's groups by key.
using System.Collections.Generic;

namespace ESPRIT.NetApi.Ribbon
{
    public interface IRibbonGroups : IEnumerable<IRibbonGroup>
    {
        bool Contains(string key);

        IRibbonGroup Add(string key, string caption);

        void Remove(string key);
    }
}
