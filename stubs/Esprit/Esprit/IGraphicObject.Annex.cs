// Stand-in for the host API: x
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial interface IGraphicObject
    {
        int GraphicsCollectionIndex { get; }
    }
}
