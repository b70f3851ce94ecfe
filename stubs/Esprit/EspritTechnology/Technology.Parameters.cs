// Stand-in for the host API: removing a CL code from a technology, and the technology's parameters
// as the stand-in's document file keeps them (a Parameters element, one Parameter a parameter).
using System.Collections.Generic;

namespace EspritTechnology
{
    public partial class Technology
    {
        /// <summary>Stand-in side: the parameters in order, for the document file.</summary>
        public List<Parameter> Parameters => _parameters;

        /// <summary>Removes the parameter with this CL code (none: nothing happens).</summary>
        public void RemoveClCode(int ClCode) => _parameters.RemoveAll(x => x.ClCode == ClCode);
    }
}
