// Stand-in for the host API: Esprit.Plane (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class Plane : GraphicObject
    {
    }
}
