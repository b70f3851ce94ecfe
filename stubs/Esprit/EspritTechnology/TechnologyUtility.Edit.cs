// Stand-in for the host API: the technology editor's event (raised before a technology's pages
// show).
using EspritConstants;

namespace EspritTechnology
{
    public delegate void _ITechnologyUtilityEvents_OnEditEventHandler(object Technology, espTechEditType TechEditType, ref bool Override, ref int ResultCode);

    public partial class TechnologyUtility
    {
        public event _ITechnologyUtilityEvents_OnEditEventHandler OnEdit;

        /// <summary>Host side: the user opens a technology in the editor; true when an add-in took it over.</summary>
        public bool RaiseOnEdit(object technology, espTechEditType editType, out int resultCode)
        {
            bool overridden = false;
            resultCode = 0;
            OnEdit?.Invoke(technology, editType, ref overridden, ref resultCode);
            return overridden;
        }
    }
}
