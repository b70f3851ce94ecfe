// Stand-in for the host API: Esprit.RuledFeature (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class RuledFeature : Feature, IRuledFeature
    {
    }
}
