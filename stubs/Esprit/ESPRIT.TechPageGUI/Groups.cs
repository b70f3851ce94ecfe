// Stand-in for the host API: ESPRIT.TechPageGUI.Groups, the groups of a technology page, by position or by name.
using System.Collections.Generic;

namespace ESPRIT.TechPageGUI
{
    public partial class Groups : List<Group>
    {
        /// <summary>The group of that name; Nothing when there is none.</summary>
        public Group this[string name] => Find(g => string.Equals(g.Name, name, System.StringComparison.OrdinalIgnoreCase));
    }
}
