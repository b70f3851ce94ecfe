// Stand-in for the host API: ESPRIT.NetApi.Ribbon.IRibbonGroup, a group of a tab; its buttons are its items.
namespace ESPRIT.NetApi.Ribbon
{
    public interface IRibbonGroup : IRibbonItems
    {
        string Key { get; }

        string Caption { get; set; }

        IRibbonTab Parent { get; }
    }
}
