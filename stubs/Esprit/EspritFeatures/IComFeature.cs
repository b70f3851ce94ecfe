// Stand-in for the host API: EspritFeatures.IComFeature (a host interface).
using System;
using System.Collections.Generic;

namespace EspritFeatures
{
    public partial interface IComFeature
    {
    }
}
