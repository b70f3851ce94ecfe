// Stand-in for the host API: EspritConstants.espFileLicenseType (a host enumeration).
using System;
using System.Collections.Generic;

namespace EspritConstants
{
    public enum espFileLicenseType
    {
        espFileLicenseTypeNone = 0,
        espFileLicenseTypeNormal = 1,
        espFileLicenseTypeEvaluation = 2,
        espFileLicenseTypeAcademic = 3,
        espFileLicenseTypeResellerDemo = 4,
    }
}
