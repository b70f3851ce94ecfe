// Stand-in for the host API: a group of a ribbon tab, holding its buttons.
using System.Collections.Generic;
using System.Drawing;

namespace ESPRIT.NetApi.Ribbon
{
    public partial class RibbonGroup : IRibbonGroup
    {
        public RibbonGroup(IRibbonTab parent, string key, string caption)
        {
            Parent = parent;
            Key = key;
            Caption = caption;
        }

        public string Key { get; }

        public string Caption { get; set; }

        public IRibbonTab Parent { get; }

        /// <summary>The buttons and split buttons, in the order added.</summary>
        public List<object> Items { get; } = new List<object>();

        public IRibbonButton AddButton(string key, string caption, bool largeButton, Icon icon)
        {
            var button = new RibbonButton { Key = key, Caption = caption, LargeButton = largeButton, Icon = icon };
            Items.Add(button);
            return button;
        }

        public IRibbonSplitButton AddSplitButton(string key, bool largeButton, List<IRibbonButtonInfo> buttonInfo)
        {
            var button = new RibbonSplitButton { Key = key, LargeButton = largeButton };
            if (buttonInfo != null) foreach (var info in buttonInfo) button.Buttons.Add(info);
            Items.Add(button);
            return button;
        }
    }
}
