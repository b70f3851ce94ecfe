// Stand-in for the host API: Esprit.IPoint (a host interface).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial interface IPoint : IGraphicObject
    {
    }
}
