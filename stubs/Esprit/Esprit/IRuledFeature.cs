// Stand-in for the host API: Esprit.IRuledFeature (a host interface).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial interface IRuledFeature : IFeature
    {
    }
}
