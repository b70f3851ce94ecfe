// Stand-in for the host API: EspritGeometry.ComComplexArcClass (a host object).
using System;
using System.Collections.Generic;

namespace EspritGeometry
{
    public partial class ComComplexArcClass : ComComplexArc
    {
    }
}
