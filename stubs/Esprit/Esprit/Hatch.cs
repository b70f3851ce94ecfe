// Stand-in for the host API: Esprit.Hatch (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class Hatch : GraphicObject
    {
    }
}
