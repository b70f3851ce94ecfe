// Stand-in for the host API: EspritSolids.SolidFin (a host object).
using System;
using System.Collections.Generic;

namespace EspritSolids
{
    public partial class SolidFin : SolidEntity, ISolidFin
    {
        public SolidFin() { Type = SolidEntityType.igSolidFin; }

        public SolidBody SolidBody { get; set; }
    }
}
