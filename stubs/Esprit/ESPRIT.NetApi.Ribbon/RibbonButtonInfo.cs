// Stand-in for the host API: ESPRIT.NetApi.Ribbon.RibbonButtonInfo, what a button shows.
using System.Drawing;

namespace ESPRIT.NetApi.Ribbon
{
    public partial class RibbonButtonInfo : IRibbonButtonInfo
    {
        public string Key { get; set; }

        public string Caption { get; set; }

        public Icon Icon { get; set; }
    }
}
