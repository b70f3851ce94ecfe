// Stand-in for the host API: EspritFeatures.ComFeature (a host object).
using System;
using System.Collections.Generic;

namespace EspritFeatures
{
    public partial class ComFeature : IComFeature
    {
    }
}
