// Stand-in for the host API: a graphic object's index in the document's graphics collection.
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
