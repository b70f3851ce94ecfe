// Stand-in for the host API: why a technology (operation or tool) is being edited.
namespace EspritConstants
{
    public enum espTechEditType
    {
        espTechEditNew = 0,
        espTechEditModify = 1,
    }
}
