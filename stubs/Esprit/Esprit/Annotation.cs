// Stand-in for the host API: Esprit.Annotation (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class Annotation : GraphicObject
    {
    }
}
