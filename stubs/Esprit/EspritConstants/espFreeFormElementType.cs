// Stand-in for the host API: EspritConstants.espFreeFormElementType (a host enumeration).
using System;
using System.Collections.Generic;

namespace EspritConstants
{
    public enum espFreeFormElementType
    {
        espFreeFormElementUnknown = 0,
        espFreeFormElementSolid = 1,
        espFreeFormElementFace = 2,
        espFreeFormElementEdge = 3,
        espFreeFormElementCurve = 4,
    }
}
