// Stand-in for the host API: the turret a turret-mounted spindle sits on.
namespace Esprit
{
    public partial class Spindle
    {
        /// <summary>The turret of a turret-mounted spindle (null for others).</summary>
        public Turret Turret { get; set; }
    }
}
