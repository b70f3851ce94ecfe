// Stand-in for the host API: EspritGeometry.ComVectorClass (a host object).
using System;
using System.Collections.Generic;

namespace EspritGeometry
{
    public partial class ComVectorClass : ComVector
    {
    }
}
