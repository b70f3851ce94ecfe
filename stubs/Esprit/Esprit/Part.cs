// Stand-in for the host API: Esprit.Part (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class Part : GraphicObject
    {
    }
}
