// Stand-in for the host API: Esprit.MachineOperation (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class MachineOperation : GraphicObject
    {
    }
}
