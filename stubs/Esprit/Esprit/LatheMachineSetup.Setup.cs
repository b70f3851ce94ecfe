// Stand-in for the host API: a lathe machine setup's spindles, custom properties and post
// processor file.
namespace Esprit
{
    public partial class LatheMachineSetup
    {
        public Spindles Spindles { get; } = new Spindles();

        public EspritProperties.CustomProperties CustomProperties { get; } = new EspritProperties.CustomProperties();

        /// <summary>The post processor file the machine setup outputs with.</summary>
        public string PostFileName { get; set; } = "";
    }
}
