// Stand-in for the host API: Esprit.Dimension (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class Dimension : Annotation
    {
    }
}
