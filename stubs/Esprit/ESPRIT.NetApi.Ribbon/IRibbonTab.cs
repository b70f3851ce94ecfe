// Stand-in for the host API: ESPRIT.NetApi.Ribbon.IRibbonTab, one tab of the ribbon.
namespace ESPRIT.NetApi.Ribbon
{
    public interface IRibbonTab
    {
        string Key { get; }

        string Caption { get; set; }

        bool Visible { get; set; }

        IRibbonGroups Groups { get; }
    }
}
