// Stand-in for the host API: a segment's end points.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class Segment
    {
        public override espGraphicObjectType GraphicObjectType { get => espGraphicObjectType.espSegment; set { } }

        public double XStart { get; set; }

        public double YStart { get; set; }

        public double ZStart { get; set; }

        public double XEnd { get; set; }

        public double YEnd { get; set; }

        public double ZEnd { get; set; }

        public double Length => Math.Sqrt((XEnd - XStart) * (XEnd - XStart) + (YEnd - YStart) * (YEnd - YStart) + (ZEnd - ZStart) * (ZEnd - ZStart));

        public Point Extremity(espExtremityType Type) => Type == espExtremityType.espExtremityStart ? new Point(XStart, YStart, ZStart) : Type == espExtremityType.espExtremityEnd ? new Point(XEnd, YEnd, ZEnd) : new Point((XStart + XEnd) / 2, (YStart + YEnd) / 2, (ZStart + ZEnd) / 2);

        public void Reverse() { double x = XStart, y = YStart, z = ZStart; XStart = XEnd; YStart = YEnd; ZStart = ZEnd; XEnd = x; YEnd = y; ZEnd = z; }
    }
}
