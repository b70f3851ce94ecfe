// Stand-in for the host API: adding a segment.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class Segments
    {
        public Segment Add(Point StartPoint, Point EndPoint) => Create(new Segment { XStart = StartPoint.X, YStart = StartPoint.Y, ZStart = StartPoint.Z, XEnd = EndPoint.X, YEnd = EndPoint.Y, ZEnd = EndPoint.Z });
    }
}
