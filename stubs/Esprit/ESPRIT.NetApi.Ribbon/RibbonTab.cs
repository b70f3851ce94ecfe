// Stand-in for the host API: a tab of the ribbon.
namespace ESPRIT.NetApi.Ribbon
{
    public partial class RibbonTab : IRibbonTab
    {
        public RibbonTab(string key, string caption)
        {
            Key = key;
            Caption = caption;
            Groups = new RibbonGroups(this);
        }

        public string Key { get; }

        public string Caption { get; set; }

        public bool Visible { get; set; } = true;

        public IRibbonGroups Groups { get; }
    }
}
