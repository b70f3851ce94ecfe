// Stand-in for the host API: EspritGeometry.ComSegmentClass (a host object).
using System;
using System.Collections.Generic;

namespace EspritGeometry
{
    public partial class ComSegmentClass : ComSegment
    {
    }
}
