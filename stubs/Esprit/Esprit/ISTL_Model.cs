// Stand-in for the host API: Esprit.ISTL_Model (a host interface).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial interface ISTL_Model : IGraphicObject
    {
    }
}
