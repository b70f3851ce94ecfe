// Stand-in for the host API: EspritConstants.espClockDirection (a host enumeration). The numbers
// are the sign of the turn (GeometryManipulation steps by 2 pi times the value).
using System;
using System.Collections.Generic;

namespace EspritConstants
{
    public enum espClockDirection
    {
        espCW = -1,
        espClockwise = -1,
        espCCW = 1,
        espCounterClockwise = 1,
    }
}
