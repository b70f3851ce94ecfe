// Stand-in for the host API: ESPRIT.TechPageGUI.CustomEnum, the choices of an enumeration control.
using System.Collections.Generic;

namespace ESPRIT.TechPageGUI
{
    public partial class CustomEnum : List<CustomEnumItem>
    {
    }
}
