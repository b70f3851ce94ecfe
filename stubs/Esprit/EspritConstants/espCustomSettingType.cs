// Stand-in for the host API: EspritConstants.espCustomSettingType (a host enumeration).
using System;
using System.Collections.Generic;

namespace EspritConstants
{
    public enum espCustomSettingType
    {
        espBoolSetting = 0,
        espIntSetting = 1,
        espRealSetting = 2,
        espStringSetting = 3,
        espListSetting = 4,
    }
}
