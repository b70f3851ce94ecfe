// Stand-in for the host API: Esprit.ICustomSetting (a host interface), one custom setting's value.
namespace Esprit
{
    public partial interface ICustomSetting
    {
        object Value { get; set; }
    }
}
