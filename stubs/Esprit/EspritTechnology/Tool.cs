// Stand-in for the host API: a tool (a technology with its ID and style).
using EspritConstants;

namespace EspritTechnology
{
    public partial class Tool : Technology
    {
        public Tool() { }

        public Tool(espTechnologyType technologyType, espUnitType unit) : base(technologyType, unit) { }

        public string ToolID { get; set; }

        public espToolType ToolStyle { get; set; }
    }
}
