// Stand-in for the host API: a technology parameter (one CL code of a technology).
using EspritConstants;

namespace EspritTechnology
{
    public interface IParameter
    {
        int ClCode { get; set; }
        string Name { get; set; }
        object Value { get; set; }
        string Caption { get; set; }
        string Expression { get; set; }
        espTechnologyCodeType TechnologyCodeType { get; }
        bool UserAdded { get; }
        bool Hidden { get; set; }
        bool Locked { get; set; }
        uint Foreground { get; set; }
        uint Background { get; set; }
    }
}
