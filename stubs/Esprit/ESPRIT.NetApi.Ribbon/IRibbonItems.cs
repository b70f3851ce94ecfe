// Stand-in for the host API: ESPRIT.NetApi.Ribbon.IRibbonItems, the buttons of a group.
using System.Collections.Generic;
using System.Drawing;

namespace ESPRIT.NetApi.Ribbon
{
    public interface IRibbonItems
    {
        IRibbonButton AddButton(string key, string caption, bool largeButton, Icon icon);

        IRibbonSplitButton AddSplitButton(string key, bool largeButton, List<IRibbonButtonInfo> buttonInfo);
    }
}
