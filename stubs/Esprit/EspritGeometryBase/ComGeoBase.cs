// Stand-in for the host API: EspritGeometryBase.ComGeoBase (a host object).
using System;
using System.Collections.Generic;

namespace EspritGeometryBase
{
    public partial class ComGeoBase
    {
    }
}
