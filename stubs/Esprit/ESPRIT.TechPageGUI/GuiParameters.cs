// Stand-in for the host API: ESPRIT.TechPageGUI.GuiParameters, the technology parameters a control shows. They are EspritTechnology.Parameter
// objects: this namespace declares no Parameter of its own, so files that import both namespaces
// see one unambiguous Parameter.
using System.Collections.Generic;

namespace ESPRIT.TechPageGUI
{
    public partial class GuiParameters : List<EspritTechnology.Parameter>
    {
        /// <summary>True when one of the parameters has that CL code.</summary>
        public bool Contains(int clCode) => Exists(p => p.ClCode == clCode);
    }
}
