// Stand-in for the host API: Esprit.ICircle (a host interface).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial interface ICircle : IGraphicObject
    {
    }
}
