// Stand-in for the host API: EspritProperties.CustomPropertyClass (a host object), the plain
// custom property that CustomProperties.Add creates.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace EspritProperties
{
    public partial class CustomPropertyClass : CustomProperty
    {
        public string Name { get; set; }
        public string Caption { get; set; }
        public string Description { get; set; } = "";
        public bool ReadOnly { get; set; }
        public bool Visible { get; set; } = true;
        public espPropertyType VariableType { get; set; }
        private object _value;

        /// <summary>The value, of the type its VariableType names (a value read back from the document file comes as text).</summary>
        public object Value
        {
            get
            {
                if (!(_value is string text)) return _value;
                var culture = System.Globalization.CultureInfo.InvariantCulture;
                switch (VariableType)
                {
                    case espPropertyType.espBooleanProperty: return bool.Parse(text);
                    case espPropertyType.espDoubleProperty: return double.Parse(text, culture);
                    case espPropertyType.espLongProperty: return int.Parse(text, culture);
                    default: return text;
                }
            }
            set => _value = value;
        }
        public CustomPropertyList List { get; set; }
        public string DataSource { get; set; } = "";

        public CustomProperty Copy(object parent)
        {
            var copy = (CustomPropertyClass)MemberwiseClone();
            if (List != null) copy.List = List.Copy();
            return copy;
        }
    }
}
