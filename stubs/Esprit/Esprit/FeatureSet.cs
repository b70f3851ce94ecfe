// Stand-in for the host API: Esprit.FeatureSet (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class FeatureSet : Feature, IFeature
    {
    }
}
