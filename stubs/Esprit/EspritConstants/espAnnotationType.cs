// Stand-in for the host API: EspritConstants.espAnnotationType (a host enumeration).
using System;
using System.Collections.Generic;

namespace EspritConstants
{
    public enum espAnnotationType
    {
        espAnnotationText = 1,
        espNote = 1,
        espNotes = 1,
        espADimension = 2,
        espALeader = 3,
        espAHatch = 4,
    }
}
