// Stand-in for the host API: Esprit.CustomSettings (a host object), a collection of custom
// settings (1-based Item by number or Name).
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class CustomSettings : EspritCollection<CustomSetting>, ICustomSettings
    {
        /// <summary>Adds a setting of the given type with its value.</summary>
        public CustomSetting Add(string Name, string Caption, espCustomSettingType SettingType, object Value)
        {
            var setting = new CustomSetting { Name = Name, Caption = Caption, SettingType = SettingType, Value = Value };
            _items.Add(setting);
            return setting;
        }
    }
}
