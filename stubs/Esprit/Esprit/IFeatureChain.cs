// Stand-in for the host API: Esprit.IFeatureChain (a host interface).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial interface IFeatureChain : IFeature
    {
    }
}
