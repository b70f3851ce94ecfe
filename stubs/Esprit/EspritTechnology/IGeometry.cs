// Stand-in for the host API: a tool's custom geometry (a list of geometry elements).
using System.Collections;

namespace EspritTechnology
{
    public interface IGeometry : IEnumerable
    {
    }
}
