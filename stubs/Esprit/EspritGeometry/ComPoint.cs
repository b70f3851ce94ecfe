// Stand-in for the host API: EspritGeometry.ComPoint (a host object).
using System;
using System.Collections.Generic;

namespace EspritGeometry
{
    public partial class ComPoint : EspritGeometryBase.ComGeoBase, EspritGeometryBase.IComPoint
    {
    }
}
