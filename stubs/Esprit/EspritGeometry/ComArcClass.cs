// Stand-in for the host API: EspritGeometry.ComArcClass (a host object).
using System;
using System.Collections.Generic;

namespace EspritGeometry
{
    public partial class ComArcClass : ComArc
    {
    }
}
