// Stand-in for the host API: EspritGeometryBase.IManipulation (a host interface).
using System;
using System.Collections.Generic;

namespace EspritGeometryBase
{
    public partial interface IManipulation
    {
    }
}
