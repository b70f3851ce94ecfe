// Stand-in for the host API: the configured system unit and the STL file options.
namespace Esprit
{
    public partial class Configuration
    {
        public EspritConstants.espUnitType SystemUnit { get; set; } = EspritConstants.espUnitType.espUnitMilliMeter;

        public STLFileOptions STLFile { get; } = new STLFileOptions();
    }
}
