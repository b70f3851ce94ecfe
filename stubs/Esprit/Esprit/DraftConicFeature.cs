// Stand-in for the host API: Esprit.DraftConicFeature (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class DraftConicFeature : Feature, IDraftConicFeature
    {
    }
}
