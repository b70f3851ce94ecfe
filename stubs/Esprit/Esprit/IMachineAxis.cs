// Stand-in for the host API: Esprit.IMachineAxis (a host interface).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial interface IMachineAxis
    {
        /// <summary>The axis as a line (its origin and direction).</summary>
        EspritGeometryBase.IComLine Line { get; }
    }
}
