// Stand-in for the host API: Esprit.IDualDocument (a host interface).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial interface IDualDocument
    {
        DocumentProperties DocumentProperties { get; }

        EspritConstants.espUnitType SystemUnit { get; }
    }
}
