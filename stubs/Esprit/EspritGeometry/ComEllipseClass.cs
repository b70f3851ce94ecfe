// Stand-in for the host API: EspritGeometry.ComEllipseClass (a host object).
using System;
using System.Collections.Generic;

namespace EspritGeometry
{
    public partial class ComEllipseClass : ComEllipse
    {
    }
}
