// Stand-in for the host API: a technology. It holds its parameters in order; AddClCode adds a
// user parameter (or answers the one already there with that CL code), Item finds one by CL code
// or by name.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using EspritConstants;

namespace EspritTechnology
{
    public partial class Technology : ITechnology
    {
        protected readonly List<Parameter> _parameters = new List<Parameter>();

        public Technology() { }

        public Technology(espTechnologyType technologyType, espUnitType unit)
        {
            TechnologyType = technologyType;
            Unit = unit;
            Name = technologyType.ToString();
        }

        public string Name { get; set; }

        public espTechnologyType TechnologyType { get; set; }

        public int TechnologySubType { get; set; }

        public espUnitType Unit { get; set; }

        public int Count => _parameters.Count;

        public Parameter this[string Index]
        {
            get
            {
                var p = _parameters.FirstOrDefault(x => x.ClCode.ToString() == Index)
                     ?? _parameters.FirstOrDefault(x => string.Equals(x.Name, Index, StringComparison.OrdinalIgnoreCase));
                if (p == null) throw new ArgumentException("No parameter " + Index);
                return p;
            }
        }

        public bool HasClCode(int ClCode) => _parameters.Any(x => x.ClCode == ClCode);

        public Parameter AddClCode(int ClCode, espTechnologyCodeType CodeType, string Name)
        {
            if (HasClCode(ClCode)) return this[ClCode.ToString()];
            var p = new Parameter(ClCode, CodeType, Name, true);
            _parameters.Add(p);
            return p;
        }

        /// <summary>Stand-in side: a parameter of the technology's own (not user added).</summary>
        public Parameter AddOwnParameter(int clCode, espTechnologyCodeType codeType, string name, object value)
        {
            var p = new Parameter(clCode, codeType, name, false) { Value = value };
            _parameters.Add(p);
            return p;
        }

        /// <summary>Copies every parameter value to the target, adding the ones it lacks.</summary>
        public void CopyTo(ITechnology Target, bool EnableWithEvents)
        {
            foreach (var p in _parameters)
            {
                var t = Target.HasClCode(p.ClCode) ? Target[p.ClCode.ToString()] : Target.AddClCode(p.ClCode, p.TechnologyCodeType, p.Name);
                t.Expression = p.Expression;
                t.Value = p.Value;
                t.Caption = p.Caption;
            }
        }

        public IEnumerator GetEnumerator() => _parameters.ToList().GetEnumerator();
    }
}
