// Stand-in for the host API: EspritConstants.espCurveFromSurfaceType (a host enumeration).
using System;
using System.Collections.Generic;

namespace EspritConstants
{
    public enum espCurveFromSurfaceType
    {
        espCurveFromParametricCuttingShape = 0,
    }
}
