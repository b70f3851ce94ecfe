// Stand-in for the host API: EspritGeometry.ComLine (a host object), an unbounded line through Point along Vector.
using System;
using System.Collections.Generic;
using EspritGeometryBase;

namespace EspritGeometry
{
    public partial class ComLine : EspritGeometryBase.ComGeoBase, EspritGeometryBase.IComLine
    {
        public IComPoint Point { get; set; } = new ComPoint();
        public IComVector Vector { get; set; } = new ComVector(1, 0, 0);
    }
}
