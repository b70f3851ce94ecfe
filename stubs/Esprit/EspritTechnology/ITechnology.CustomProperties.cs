// Stand-in for the host API: a technology's custom properties.
namespace EspritTechnology
{
    public partial interface ITechnology
    {
        EspritProperties.CustomProperties CustomProperties { get; }
    }
}
