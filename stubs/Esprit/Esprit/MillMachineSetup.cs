// Stand-in for the host API: Esprit.MillMachineSetup, the machine setup of a mill document: its
// custom properties and post processor file.
namespace Esprit
{
    public partial class MillMachineSetup
    {
        public EspritProperties.CustomProperties CustomProperties { get; } = new EspritProperties.CustomProperties();

        /// <summary>The post processor file the machine setup outputs with.</summary>
        public string PostFileName { get; set; } = "";
    }
}
