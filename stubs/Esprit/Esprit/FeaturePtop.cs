// Stand-in for the host API: Esprit.FeaturePtop (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class FeaturePtop : GraphicObject, IFeaturePtop
    {
    }
}
