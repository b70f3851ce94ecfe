// Stand-in for the host API: ESPRIT.NetApi.Ribbon.IRibbonSplitButton, a button with a drop-down list of buttons.
using System.Collections.Generic;

namespace ESPRIT.NetApi.Ribbon
{
    public interface IRibbonSplitButton
    {
        string Key { get; }

        bool LargeButton { get; }

        IList<IRibbonButtonInfo> Buttons { get; }
    }
}
