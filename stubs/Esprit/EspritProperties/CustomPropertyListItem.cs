// Stand-in for the host API: EspritProperties.CustomPropertyListItem (a host object): one item
// of a list property, its caption and its value.
using System;
using System.Collections.Generic;

namespace EspritProperties
{
    public partial class CustomPropertyListItem
    {
        public string Caption { get; set; }
        public object Value { get; set; }
    }
}
