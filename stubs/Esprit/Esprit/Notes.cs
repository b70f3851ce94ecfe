// Stand-in for the host API: Esprit.Notes (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class Notes : GraphicObject
    {
    }
}
