// Stand-in for the host API: EspritSolids.MinimumDistanceData (a host object).
using System;
using System.Collections.Generic;

namespace EspritSolids
{
    public partial class MinimumDistanceData
    {
    }
}
