// Stand-in for the host API: EspritCommands.AddIn (a host object).
using System;
using System.Collections.Generic;

namespace EspritCommands
{
    public partial class AddIn
    {
    }
}
