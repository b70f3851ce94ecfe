// Stand-in for the host API: EspritComBase.ComFaultsClass (a host object).
using System;
using System.Collections.Generic;

namespace EspritComBase
{
    public partial class ComFaultsClass : ComFaults
    {
    }
}
