// Stand-in for the host API: a technology's custom properties (kept with it).
namespace EspritTechnology
{
    public partial class Technology
    {
        private EspritProperties.CustomProperties _customProperties;

        public EspritProperties.CustomProperties CustomProperties => _customProperties ?? (_customProperties = new EspritProperties.CustomProperties());
    }
}
