// Stand-in for the host API: EspritGeometryBase.ComGeoBounded (a host object).
using System;
using System.Collections.Generic;

namespace EspritGeometryBase
{
    public partial class ComGeoBounded : ComGeoBase
    {
    }
}
