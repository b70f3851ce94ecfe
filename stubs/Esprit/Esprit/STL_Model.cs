// Stand-in for the host API: Esprit.STL_Model (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class STL_Model : GraphicObject
    {
    }
}
