// Stand-in for the host API: Esprit.PartOperation (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class PartOperation : GraphicObject
    {
    }
}
