// Stand-in for the host API: a feature chain as an interface.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial interface IFeatureChain
    {
        double Area { get; }

        bool IsClosed { get; }

        int Count { get; }

        IGraphicObject this[int Index] { get; }
    }
}
