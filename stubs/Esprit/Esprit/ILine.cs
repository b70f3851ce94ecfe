// Stand-in for the host API: Esprit.ILine (a host interface).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial interface ILine : IGraphicObject
    {
    }
}
