// Stand-in for the host API: EspritConstants.espPolygonType (a host enumeration).
using System;
using System.Collections.Generic;

namespace EspritConstants
{
    public enum espPolygonType
    {
        espPolygonInscribedDiameter = 0,
        espPolygonCircumscribedDiameter = 1,
    }
}
