// Stand-in for the host API: a technology (an operation's or a tool's parameters by CL code).
using System.Collections;
using EspritConstants;

namespace EspritTechnology
{
    public partial interface ITechnology : IEnumerable
    {
        /// <summary>A parameter by its CL code ("498") or by its name; an unknown one throws.</summary>
        Parameter this[string Index] { get; }

        string Name { get; set; }

        espTechnologyType TechnologyType { get; }

        int TechnologySubType { get; }

        bool HasClCode(int ClCode);

        Parameter AddClCode(int ClCode, espTechnologyCodeType CodeType, string Name);

        void CopyTo(ITechnology Target, bool EnableWithEvents);
    }
}
