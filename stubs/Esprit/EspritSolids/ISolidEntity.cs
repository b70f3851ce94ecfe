// Stand-in for the host API: EspritSolids.ISolidEntity (a host interface).
using System;
using System.Collections.Generic;

namespace EspritSolids
{
    public partial interface ISolidEntity
    {
        int Tag { get; }

        int Identity { get; }

        SolidEntityType Type { get; }
    }
}
