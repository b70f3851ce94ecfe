// Stand-in for the host API: ESPRIT.TechPageGUI.Group, a group (tab) of a technology page.

namespace ESPRIT.TechPageGUI
{
    public partial class Group
    {
        public string Name { get; set; }

        public string ResourceId { get; set; }

        public SubGroups SubGroups { get; } = new SubGroups();

        public GuiItems GuiItems { get; } = new GuiItems();
    }
}
