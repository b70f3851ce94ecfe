// Stand-in for the host API: a button of a ribbon group.
namespace ESPRIT.NetApi.Ribbon
{
    public partial class RibbonButton : RibbonButtonInfo, IRibbonButton
    {
        public bool LargeButton { get; set; }
    }
}
