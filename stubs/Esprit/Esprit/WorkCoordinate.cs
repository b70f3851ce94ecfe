// Stand-in for the host API: Esprit.WorkCoordinate (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class WorkCoordinate : GraphicObject
    {
    }
}
