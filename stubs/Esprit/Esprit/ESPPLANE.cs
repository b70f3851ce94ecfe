// Stand-in for the host API: Esprit.ESPPLANE (a host structure).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial struct ESPPLANE
    {
    }
}
