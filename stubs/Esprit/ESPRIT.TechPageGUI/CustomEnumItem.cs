// Stand-in for the host API: ESPRIT.TechPageGUI.CustomEnumItem, one choice of an enumeration control.

namespace ESPRIT.TechPageGUI
{
    public partial class CustomEnumItem
    {
        public CustomEnumItem(string text, int value, object picture)
        {
            Text = text;
            Value = value;
            Picture = picture;
        }

        public string Text { get; set; }

        public int Value { get; set; }

        public object Picture { get; set; }
    }
}
