// Stand-in for the host API: Esprit.ISolid (a host interface).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial interface ISolid : IGraphicObject
    {
    }
}
