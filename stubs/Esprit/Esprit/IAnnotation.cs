// Stand-in for the host API: Esprit.IAnnotation (a host interface).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial interface IAnnotation : IGraphicObject
    {
    }
}
