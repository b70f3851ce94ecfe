// Stand-in for the host API: Esprit.Solid (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class Solid : GraphicObject
    {
    }
}
