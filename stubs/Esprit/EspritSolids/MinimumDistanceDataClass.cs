// Stand-in for the host API: EspritSolids.MinimumDistanceDataClass (a host object).
using System;
using System.Collections.Generic;

namespace EspritSolids
{
    public partial class MinimumDistanceDataClass : MinimumDistanceData
    {
    }
}
