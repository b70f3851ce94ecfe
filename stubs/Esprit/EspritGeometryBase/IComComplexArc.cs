// Stand-in for the host API: EspritGeometryBase.IComComplexArc (a host interface).
using System;
using System.Collections.Generic;

namespace EspritGeometryBase
{
    public partial interface IComComplexArc : IComCurve
    {
        IComPoint CenterPoint { get; set; }
        double MajorRadius { get; set; }
        double MinorRadius { get; set; }
        double DeltaZ { get; set; }
        double StartParameter { get; set; }
        double EndParameter { get; set; }
        IComVector U { get; set; }
        IComVector V { get; set; }
    }
}
