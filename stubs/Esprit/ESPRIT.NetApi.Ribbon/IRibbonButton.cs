// Stand-in for the host API: ESPRIT.NetApi.Ribbon.IRibbonButton, a button of a group.
namespace ESPRIT.NetApi.Ribbon
{
    public interface IRibbonButton : IRibbonButtonInfo
    {
        bool LargeButton { get; }
    }
}
