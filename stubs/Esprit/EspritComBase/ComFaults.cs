// Stand-in for the host API: EspritComBase.ComFaults (a host object).
using System;
using System.Collections.Generic;

namespace EspritComBase
{
    public partial class ComFaults
    {
    }
}
