// Stand-in for the host API: ESPRIT.NetApi.Ribbon.IRibbonButtonInfo, what a button shows.
using System.Drawing;

namespace ESPRIT.NetApi.Ribbon
{
    public interface IRibbonButtonInfo
    {
        string Key { get; set; }

        string Caption { get; set; }

        Icon Icon { get; set; }
    }
}
