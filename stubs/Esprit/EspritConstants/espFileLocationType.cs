// Stand-in for the host API: EspritConstants.espFileLocationType (a host enumeration).
using System;
using System.Collections.Generic;

namespace EspritConstants
{
    public enum espFileLocationType
    {
        espFileLocationActive = 0,
        espFileLocateAllUsers = 1,
    }
}
