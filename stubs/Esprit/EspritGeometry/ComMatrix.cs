// Stand-in for the host API: EspritGeometry.ComMatrix (a host object).
using System;
using System.Collections.Generic;

namespace EspritGeometry
{
    public partial class ComMatrix : EspritGeometryBase.ComGeoBase, EspritGeometryBase.IComMatrix
    {
    }
}
