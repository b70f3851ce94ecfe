// Stand-in for the host API: EspritProperties.CustomPropertyClass as ICopy: its values into
// another plain custom property.
using System;

namespace EspritProperties
{
    public partial class CustomPropertyClass : ICopy
    {
        public void CopyTo(object Target)
        {
            var target = (CustomPropertyClass)Target;
            target.Name = Name;
            target.Caption = Caption;
            target.Description = Description;
            target.ReadOnly = ReadOnly;
            target.Visible = Visible;
            target.VariableType = VariableType;
            target.Value = _value;
            target.List = List?.Copy();
            target.DataSource = DataSource;
        }
    }
}
