// Stand-in for the host API: EspritConstants.espParametricCuttingDirection (a host enumeration).
using System;
using System.Collections.Generic;

namespace EspritConstants
{
    public enum espParametricCuttingDirection
    {
        espParametricDirectionNone = 0,
        espParametricDirection1 = 1,
        espParametricDirection2 = 2,
    }
}
