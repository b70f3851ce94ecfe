// Stand-in for the host API: ESPRIT.TechPageGUI.SubGroup, a sub-group (frame) of a group.

namespace ESPRIT.TechPageGUI
{
    public partial class SubGroup
    {
        public string Name { get; set; }

        public string ResourceId { get; set; }

        public GuiItems GuiItems { get; } = new GuiItems();
    }
}
