// Stand-in for the host API: Esprit.Windows (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class Windows : EspritCollection<Window>
    {
    }
}
