// Stand-in for the host API: Esprit.FeatureChain (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class FeatureChain : Feature, IFeatureChain
    {
    }
}
