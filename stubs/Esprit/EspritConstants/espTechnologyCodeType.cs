// Stand-in for the host API: the value types of technology parameters (CL codes). Several spellings
// of one member share one value. The files also hard-code 579 for a custom enumeration parameter,
// so no member here takes that number.
namespace EspritConstants
{
    public enum espTechnologyCodeType
    {
        espNone = 0,
        espBooleanCode = 1,
        espIntegerCode = 2,
        espRealCode = 3,
        espTechCodeNumeric = espRealCode,
        espStringCode = 4,
        espTechnologyString = espStringCode,
        espYesNoCode = 5,
        espSuppOperation = 6,
    }
}
