// Stand-in for the host API: EspritGeometry.ComVector (a host object).
using System;
using System.Collections.Generic;

namespace EspritGeometry
{
    public partial class ComVector : EspritGeometryBase.ComGeoBase, EspritGeometryBase.IComVector
    {
    }
}
