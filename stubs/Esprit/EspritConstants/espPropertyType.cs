// Stand-in for the host API: EspritConstants.espPropertyType (a host enumeration).
// Several spellings of one member, as the files use them, share one value.
using System;
using System.Collections.Generic;

namespace EspritConstants
{
    public enum espPropertyType
    {
        espBooleanProperty = 0,
        espDoubleProperty = 1,
        espLongProperty = 2,
        espStringProperty = 3,
        espString = 3,
        espPropertyTypeText = 3,
        espListProperty = 4,
        espCustomProperties = 5,
        espPropertyCustom = 5,
    }
}
