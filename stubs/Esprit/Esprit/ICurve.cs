// Stand-in for the host API: Esprit.ICurve (a host interface).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial interface ICurve : IGraphicObject
    {
    }
}
