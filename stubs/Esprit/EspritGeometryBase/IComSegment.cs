// Stand-in for the host API: EspritGeometryBase.IComSegment (a host interface).
using System;
using System.Collections.Generic;

namespace EspritGeometryBase
{
    public partial interface IComSegment : IComCurve
    {
        IComPoint StartPoint { get; set; }
        IComPoint EndPoint { get; set; }

        /// <summary>The unbounded line the segment lies on.</summary>
        ComGeoBase Unbound();
    }
}
