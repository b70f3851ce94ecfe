// Stand-in for the host API: EspritConstants.espUnitType (a host enumeration).
using System;
using System.Collections.Generic;

namespace EspritConstants
{
    public enum espUnitType
    {
        espUnitInch = 0,
        espINCH = 0,
        espUnitMilliMeter = 1,
        espDocMillimeter = 1,
        espMetric = 1,
        espUnknownUnit = 2,
    }
}
