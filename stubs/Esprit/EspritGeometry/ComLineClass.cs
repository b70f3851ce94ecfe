// Stand-in for the host API: EspritGeometry.ComLineClass (a host object).
using System;
using System.Collections.Generic;

namespace EspritGeometry
{
    public partial class ComLineClass : ComLine
    {
    }
}
