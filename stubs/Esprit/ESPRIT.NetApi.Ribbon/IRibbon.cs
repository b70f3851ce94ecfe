// Stand-in for the host API: ESPRIT.NetApi.Ribbon.IRibbon (a host interface).
using System;
using System.Collections.Generic;

namespace ESPRIT.NetApi.Ribbon
{
    public partial interface IRibbon
    {
    }
}
