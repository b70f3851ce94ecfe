// Stand-in for the host API: a technology parameter. It keeps the values set on it and raises
// OnModify when its value changes (the host raises it on a technology edit). Technology page items
// (ESPRIT.TechPageGUI) hold these too, so that namespace declares no Parameter of its own.
using EspritConstants;

namespace EspritTechnology
{
    public delegate void _IParameterEvents_OnModifyEventHandler();

    public partial class Parameter : IParameter
    {
        private object _value;

        public Parameter() { }

        public Parameter(int clCode, espTechnologyCodeType codeType, string name, bool userAdded)
        {
            ClCode = clCode;
            TechnologyCodeType = codeType;
            Name = name;
            UserAdded = userAdded;
            _value = DefaultValue(codeType);
        }

        public event _IParameterEvents_OnModifyEventHandler OnModify;

        public int ClCode { get; set; }

        public string Name { get; set; }

        public object Value
        {
            get => _value;
            set
            {
                if (Equals(_value, value)) return;
                _value = value;
                OnModify?.Invoke();
            }
        }

        public string Caption { get; set; }

        public string Expression { get; set; }

        public espTechnologyCodeType TechnologyCodeType { get; set; }

        /// <summary>True for a parameter an add-in added (AddClCode), false for the technology's own.</summary>
        public bool UserAdded { get; set; }

        public bool Hidden { get; set; }

        public bool Locked { get; set; }

        public uint Foreground { get; set; }

        public uint Background { get; set; }

        private static object DefaultValue(espTechnologyCodeType codeType)
        {
            switch (codeType)
            {
                case espTechnologyCodeType.espBooleanCode:
                case espTechnologyCodeType.espYesNoCode: return false;
                case espTechnologyCodeType.espRealCode: return 0.0;
                case espTechnologyCodeType.espStringCode: return "";
                default: return 0;
            }
        }
    }
}
