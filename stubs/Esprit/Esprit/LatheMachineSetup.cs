// Stand-in for the host API: Esprit.LatheMachineSetup (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class LatheMachineSetup
    {
    }
}
