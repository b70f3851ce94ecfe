// Stand-in for the host API: EspritFeatures.ComFeatureElementClass (a host object).
using System;
using System.Collections.Generic;

namespace EspritFeatures
{
    public partial class ComFeatureElementClass : ComFeatureElement
    {
    }
}
