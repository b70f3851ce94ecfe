// Stand-in for the host API: ESPRIT.NetApi.Ribbon.IRibbonTabs, the ribbon's tabs by key.
using System.Collections.Generic;

namespace ESPRIT.NetApi.Ribbon
{
    public interface IRibbonTabs : IEnumerable<IRibbonTab>
    {
        /// <summary>The tab with this key; throws when there is none.</summary>
        IRibbonTab this[string key] { get; }

        bool Contains(string key);

        IRibbonTab Add(string key, string caption);

        /// <summary>Makes the tab with this key the active one; throws when there is none.</summary>
        void Activate(string key);
    }
}
