// Stand-in for the host API: Esprit.IFeature (a host interface).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial interface IFeature : IGraphicObject
    {
    }
}
