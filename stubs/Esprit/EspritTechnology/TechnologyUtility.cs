// Stand-in for the host API: EspritTechnology.TechnologyUtility (a host object).
using System;
using System.Collections.Generic;

namespace EspritTechnology
{
    public partial class TechnologyUtility
    {
    }
}
