// Stand-in for the host API: Esprit.IFeatureSet (a host interface).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial interface IFeatureSet : IFeature
    {
    }
}
