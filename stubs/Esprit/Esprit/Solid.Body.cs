// Stand-in for the host API: the solid body a solid holds (its faces, loops, edges and vertices).
namespace Esprit
{
    public partial class Solid
    {
        [NotSaved]
        public EspritSolids.SolidBody SolidBody { get; set; } = new EspritSolids.SolidBody();
    }
}
