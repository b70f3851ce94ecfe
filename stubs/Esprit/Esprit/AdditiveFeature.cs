// Stand-in for the host API: Esprit.AdditiveFeature (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class AdditiveFeature : Feature, IFeature
    {
    }
}
