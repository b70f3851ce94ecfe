// Stand-in for the host API: Esprit.IFeaturePtop (a host interface).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial interface IFeaturePtop : IFeature
    {
    }
}
