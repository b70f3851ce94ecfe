// Stand-in for the host API: EspritGeometry.ComPointClass (a host object).
using System;
using System.Collections.Generic;

namespace EspritGeometry
{
    public partial class ComPointClass : ComPoint
    {
    }
}
