// Stand-in for the host API: EspritProperties.CustomProperty (a host interface): one named
// value of a custom properties collection. A sub-collection (espCustomProperties) is itself a
// CustomProperties, so the files cast between the two.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace EspritProperties
{
    public partial interface CustomProperty
    {
        string Name { get; set; }
        string Caption { get; set; }
        string Description { get; set; }
        bool ReadOnly { get; set; }
        bool Visible { get; set; }
        espPropertyType VariableType { get; }
        object Value { get; set; }
        CustomPropertyList List { get; }
        string DataSource { get; }

        /// <summary>A copy of this property (and of its sub-properties) for the given collection.</summary>
        CustomProperty Copy(object parent);
    }
}
