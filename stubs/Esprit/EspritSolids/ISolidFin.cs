// Stand-in for the host API: EspritSolids.ISolidFin (a host interface).
namespace EspritSolids
{
    public partial interface ISolidFin : ISolidEntity
    {
        SolidBody SolidBody { get; }
    }
}
