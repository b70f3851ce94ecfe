// Stand-in for the host API: Esprit.Segment (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class Segment : GraphicObject, ISegment
    {
    }
}
