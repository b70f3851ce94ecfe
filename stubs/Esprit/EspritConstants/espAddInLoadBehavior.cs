// Stand-in for the host API: EspritConstants.espAddInLoadBehavior (how the host loads an add-in;
// 0 is not loaded, as the registry's LoadBehavior 1 is loaded at startup).
namespace EspritConstants
{
    public enum espAddInLoadBehavior
    {
        espAlwaysDisconnected = 0,
    }
}
