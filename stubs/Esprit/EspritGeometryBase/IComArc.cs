// Stand-in for the host API: EspritGeometryBase.IComArc (a host interface).
using System;
using System.Collections.Generic;

namespace EspritGeometryBase
{
    public partial interface IComArc : IComCurve
    {
        IComPoint CenterPoint { get; set; }
        double Radius { get; set; }
        double StartAngle { get; set; }
        double EndAngle { get; set; }
        IComVector U { get; set; }
        IComVector V { get; set; }

        /// <summary>The full circle the arc lies on.</summary>
        ComGeoBase Unbound();
    }
}
