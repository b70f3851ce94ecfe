// Stand-in for the host API: EspritProperties.CustomPropertiesClass (a host object).
using System;
using System.Collections.Generic;

namespace EspritProperties
{
    public partial class CustomPropertiesClass : CustomProperties
    {
    }
}
