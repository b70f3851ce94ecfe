// Stand-in for the host API: EspritGeometry.ComCircleClass (a host object).
using System;
using System.Collections.Generic;

namespace EspritGeometry
{
    public partial class ComCircleClass : ComCircle
    {
    }
}
