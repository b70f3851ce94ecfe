// Stand-in for the host API: one entity of a minimum distance query and its nearest point.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace EspritSolids
{
    public partial class MinimumDistanceItem
    {
        public object Entity { get; set; }

        public EspritGeometryBase.IComPoint Point { get; set; }
    }
}
