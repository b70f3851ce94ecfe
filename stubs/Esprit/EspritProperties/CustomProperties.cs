// Stand-in for the host API: EspritProperties.CustomProperties (a host object): a collection of
// custom properties (1-based Item by number or Name). As a sub-collection it is itself a
// property of its parent collection (VariableType espCustomProperties).
using System;
using System.Collections.Generic;
using System.Reflection;
using EspritConstants;

namespace EspritProperties
{
    public partial class CustomProperties : Esprit.EspritCollection<CustomProperty>, CustomProperty, ICustomProperties
    {
        public string Name { get; set; }
        public string Caption { get; set; }
        public string Description { get; set; } = "";
        public bool ReadOnly { get; set; }
        public bool Visible { get; set; } = true;
        public espPropertyType VariableType => espPropertyType.espCustomProperties;
        [Esprit.NotSaved]
        public object Value { get => this; set { } }
        public CustomPropertyList List => null;
        public string DataSource { get; set; } = "";

        private static bool IsMissing(object value) => value == null || value is Missing || value == Type.Missing;

        /// <summary>Adds a property of the given type (a sub-collection for espCustomProperties).</summary>
        public CustomProperty Add(string Name, string Caption, espPropertyType Type, object Value = null)
        {
            CustomProperty added;
            if (Type == espPropertyType.espCustomProperties)
            {
                var sub = new CustomProperties { Name = Name, Caption = Caption };
                if (Value is CustomProperties given)
                    foreach (var item in given) sub.AddProperty(item.Copy(sub));
                added = sub;
            }
            else
            {
                added = new CustomPropertyClass { Name = Name, Caption = Caption, VariableType = Type, Value = IsMissing(Value) ? null : Value };
            }
            _items.Add(added);
            return added;
        }

        /// <summary>Adds a list property: its value is the key of one of the list's items.</summary>
        public CustomProperty AddPropertyList(string Name, string Caption, CustomPropertyList List, object Value = null)
        {
            var added = new CustomPropertyClass { Name = Name, Caption = Caption, VariableType = espPropertyType.espListProperty, List = List, Value = IsMissing(Value) ? null : Value };
            _items.Add(added);
            return added;
        }

        /// <summary>Adds an existing property (e.g. a Copy) to this collection.</summary>
        public CustomProperty AddProperty(CustomProperty property)
        {
            _items.Add(property);
            return property;
        }

        public CustomProperty Copy(object parent)
        {
            var copy = new CustomProperties { Name = Name, Caption = Caption, Description = Description, ReadOnly = ReadOnly, Visible = Visible };
            foreach (var item in _items) copy.AddProperty(item.Copy(copy));
            return copy;
        }
    }
}
