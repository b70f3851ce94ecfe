// Stand-in for the host API: the creatable class of the technology utility (used when no host
// application hands one over).
namespace EspritTechnology
{
    public partial class TechnologyUtilityClass : TechnologyUtility
    {
    }
}
