// Stand-in for the host API: Esprit.Curve (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class Curve : GraphicObject
    {
    }
}
