// Stand-in for the host API: EspritGeometry.ComMatrixClass (a host object).
using System;
using System.Collections.Generic;

namespace EspritGeometry
{
    public partial class ComMatrixClass : ComMatrix
    {
    }
}
