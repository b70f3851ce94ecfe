// Stand-in for the host API: Esprit.GroupDisplay, how grouped surfaces are shown (normals
// "porcupine" or zebra stripes) and the settings of each way.
using EspritConstants;

namespace Esprit
{
    public partial class GroupDisplay
    {
        public espGroupPlottingMethod PlottingMethod { get; set; }

        public GroupDisplayNormalsParameters NormalsParameters { get; } = new GroupDisplayNormalsParameters();

        public GroupDisplayZebraParameters ZebraParameters { get; } = new GroupDisplayZebraParameters();
    }
}
