// Stand-in for the host API: Esprit.Configuration (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class Configuration
    {
    }
}
