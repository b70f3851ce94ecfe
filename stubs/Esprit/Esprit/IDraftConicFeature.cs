// Stand-in for the host API: Esprit.IDraftConicFeature (a host interface).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial interface IDraftConicFeature : IFeature
    {
    }
}
