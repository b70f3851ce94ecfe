// Stand-in for the host API: Esprit.FreeFormFeature (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class FreeFormFeature : Feature, IFeature
    {
    }
}
