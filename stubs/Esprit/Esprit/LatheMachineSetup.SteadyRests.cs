// Stand-in for the host API: the turrets, steady rests and left enclosure of a lathe machine
// setup (the part of Esprit.LatheMachineSetup that the steady-rest command uses).
namespace Esprit
{
    public partial class LatheMachineSetup
    {
        public Turrets Turrets { get; } = new Turrets();

        public SteadyRests SteadyRests { get; } = new SteadyRests();

        /// <summary>The fixed housing on the left (main spindle) side and the solids it carries.</summary>
        public CustomEnclosure LeftEnclosure { get; set; } = new CustomEnclosure();
    }
}
