// Stand-in for the host API: a draft conic feature as an interface.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial interface IDraftConicFeature
    {
        double Area { get; }

        bool IsClosed { get; }
    }
}
