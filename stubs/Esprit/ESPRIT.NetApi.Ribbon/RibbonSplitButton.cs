// Stand-in for the host API: a split button of a ribbon group.
using System.Collections.Generic;

namespace ESPRIT.NetApi.Ribbon
{
    public partial class RibbonSplitButton : IRibbonSplitButton
    {
        public string Key { get; set; }

        public bool LargeButton { get; set; }

        public IList<IRibbonButtonInfo> Buttons { get; } = new List<IRibbonButtonInfo>();
    }
}
