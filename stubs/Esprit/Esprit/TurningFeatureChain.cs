// Stand-in for the host API: Esprit.TurningFeatureChain (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class TurningFeatureChain : Feature, IFeature
    {
    }
}
