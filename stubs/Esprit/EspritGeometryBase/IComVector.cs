// Stand-in for the host API: EspritGeometryBase.IComVector (a host interface).
using System;
using System.Collections.Generic;

namespace EspritGeometryBase
{
    public partial interface IComVector
    {
    }
}
