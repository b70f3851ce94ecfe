// Stand-in for the host API: Esprit.Point (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class Point : GraphicObject, IPoint
    {
    }
}
