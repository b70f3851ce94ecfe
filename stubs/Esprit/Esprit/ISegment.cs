// Stand-in for the host API: Esprit.ISegment (a host interface).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial interface ISegment : IGraphicObject
    {
    }
}
