// Stand-in for the host API: EspritMenus.Menus (a host object).
using System;
using System.Collections.Generic;

namespace EspritMenus
{
    public partial class Menus : Esprit.EspritCollection<Menu>
    {
    }
}
