// Stand-in for the host API: EspritProperties.ICustomProperties (a host interface), the custom
// properties collection as the files take it.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace EspritProperties
{
    public partial interface ICustomProperties : IEnumerable<CustomProperty>
    {
        int Count { get; }
        CustomProperty this[object index] { get; }
        CustomProperty Add(string Name, string Caption, espPropertyType Type, object Value = null);
        CustomProperty AddPropertyList(string Name, string Caption, CustomPropertyList List, object Value = null);
        CustomProperty AddProperty(CustomProperty property);
        void Remove(object index);
    }
}
