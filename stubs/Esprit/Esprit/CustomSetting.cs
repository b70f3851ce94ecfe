// Stand-in for the host API: Esprit.CustomSetting (a host object), one named, typed value.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class CustomSetting : ICustomSetting
    {
        public string Name { get; set; }
        public string Caption { get; set; }
        public espCustomSettingType SettingType { get; set; }
        public object Value { get; set; }
    }
}
