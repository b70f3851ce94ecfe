// Stand-in for the host API: EspritGeometryRoutines.GeoUtility (a host object).
using System;
using System.Collections.Generic;

namespace EspritGeometryRoutines
{
    public partial class GeoUtility
    {
    }
}
