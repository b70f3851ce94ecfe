// Stand-in for the host API: Esprit.Circle (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class Circle : GraphicObject, ICircle
    {
    }
}
