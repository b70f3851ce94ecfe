// Stand-in for the host API: ESPRIT.TechPageGUI.SubGroups, the sub-groups of a group.
using System.Collections.Generic;

namespace ESPRIT.TechPageGUI
{
    public partial class SubGroups : List<SubGroup>
    {
    }
}
