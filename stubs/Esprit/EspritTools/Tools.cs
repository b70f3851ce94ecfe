// Stand-in for the host API: EspritTools.Tools (a host object).
using System;
using System.Collections.Generic;

namespace EspritTools
{
    public partial class Tools
    {
    }
}
