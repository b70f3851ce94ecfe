// Stand-in for the host API: EspritGeometryBase.IComLine (a host interface).
using System;
using System.Collections.Generic;

namespace EspritGeometryBase
{
    public partial interface IComLine
    {
    }
}
