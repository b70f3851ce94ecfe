// Stand-in for the host API: the host's ribbon, its tabs by key.
namespace ESPRIT.NetApi.Ribbon
{
    public partial class Ribbon : IRibbon
    {
        public IRibbonTabs Tabs { get; } = new RibbonTabs();

        public IRibbonTab FindRibbonTab(string key) => Tabs.Contains(key) ? Tabs[key] : null;
    }
}
