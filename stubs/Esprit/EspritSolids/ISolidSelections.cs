// Stand-in for the host API: EspritSolids.ISolidSelections (a host interface).
using System;
using System.Collections.Generic;

namespace EspritSolids
{
    public partial interface ISolidSelections
    {
    }
}
