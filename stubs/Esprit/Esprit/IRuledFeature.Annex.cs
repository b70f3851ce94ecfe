// Stand-in for the host API: a ruled feature as an interface.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial interface IRuledFeature
    {
        double Area { get; }

        bool IsClosed { get; }

        int Count { get; }

        EspritFeatures.ComFeatureElement this[int Index] { get; }
    }
}
