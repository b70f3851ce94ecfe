// Stand-in for the host API: EspritFeatures.ComFreeFormFeatureElement (a host object).
using System;
using System.Collections.Generic;

namespace EspritFeatures
{
    public partial class ComFreeFormFeatureElement
    {
    }
}
