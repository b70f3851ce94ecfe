// Stand-in for the host API: Esprit.DocumentProperties (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class DocumentProperties
    {
    }
}
