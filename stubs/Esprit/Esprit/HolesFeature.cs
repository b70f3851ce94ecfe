// Stand-in for the host API: Esprit.HolesFeature (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class HolesFeature : Feature, IFeature
    {
    }
}
