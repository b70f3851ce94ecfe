// Stand-in for the host API: a point feature as an interface.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial interface IFeaturePtop
    {
        int Count { get; }

        Point this[int Index] { get; }
    }
}
