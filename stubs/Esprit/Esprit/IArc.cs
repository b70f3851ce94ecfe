// Stand-in for the host API: Esprit.IArc (a host interface).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial interface IArc : IGraphicObject
    {
    }
}
