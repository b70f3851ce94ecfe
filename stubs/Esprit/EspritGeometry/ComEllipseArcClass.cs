// Stand-in for the host API: EspritGeometry.ComEllipseArcClass (a host object).
using System;
using System.Collections.Generic;

namespace EspritGeometry
{
    public partial class ComEllipseArcClass : ComEllipseArc
    {
    }
}
