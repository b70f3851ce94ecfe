// Stand-in for the host API: Esprit.Leader (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class Leader : GraphicObject
    {
    }
}
