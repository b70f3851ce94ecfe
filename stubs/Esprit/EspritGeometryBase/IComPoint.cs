// Stand-in for the host API: EspritGeometryBase.IComPoint (a host interface).
using System;
using System.Collections.Generic;

namespace EspritGeometryBase
{
    public partial interface IComPoint
    {
    }
}
