// Stand-in for the host API: an operation's technology (its parameters by CL code, saved with the
// operation and written in its CL output).
namespace Esprit
{
    public partial class Operation
    {
        public EspritTechnology.ITechnology Technology { get; set; } = new EspritTechnology.Technology();
    }
}
