// Stand-in for the host API: EspritMenus.Menu (a host object).
using System;
using System.Collections.Generic;

namespace EspritMenus
{
    public partial class Menu
    {
    }
}
