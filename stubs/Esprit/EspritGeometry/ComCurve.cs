// Stand-in for the host API: EspritGeometry.ComCurve (a host object), a free curve (its shape only the host computes).
using System;
using System.Collections.Generic;
using EspritGeometryBase;

namespace EspritGeometry
{
    public partial class ComCurve : EspritGeometryBase.ComGeoBounded, EspritGeometryBase.IComCurve
    {
        public double Length => 0;
    }
}
