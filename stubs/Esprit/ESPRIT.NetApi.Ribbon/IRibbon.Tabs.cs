// Stand-in for the host API: the ribbon's tabs (ESPRIT.NetApi.Ribbon.IRibbon).
namespace ESPRIT.NetApi.Ribbon
{
    public partial interface IRibbon
    {
        IRibbonTabs Tabs { get; }

        /// <summary>The tab with this key, or null when there is none.</summary>
        IRibbonTab FindRibbonTab(string key);
    }
}
