// Stand-in for the host API: Esprit.Line (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class Line : GraphicObject
    {
    }
}
