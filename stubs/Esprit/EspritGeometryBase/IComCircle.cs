// Stand-in for the host API: EspritGeometryBase.IComCircle (a host interface).
using System;
using System.Collections.Generic;

namespace EspritGeometryBase
{
    public partial interface IComCircle : IComCurve
    {
        IComPoint CenterPoint { get; set; }
        double Radius { get; set; }
        IComVector U { get; set; }
        IComVector V { get; set; }
    }
}
