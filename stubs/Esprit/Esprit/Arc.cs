// Stand-in for the host API: Esprit.Arc (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class Arc : GraphicObject, IArc
    {
    }
}
