// Stand-in for the host API: the spindle a simulation solid sits on.
namespace Esprit
{
    public partial class SimulationSolid
    {
        public Spindle Spindle { get; set; }
    }
}
