// Stand-in for the host API: the document's group display and its refresh of one kind of
// drawing (the stand-in draws nothing).
using EspritConstants;

namespace Esprit
{
    public partial class Document
    {
        private GroupDisplay _groupDisplay;

        public GroupDisplay GroupDisplay => _groupDisplay ?? (_groupDisplay = new GroupDisplay());

        public void Refresh(espRefreshType RefreshType) { }
    }
}
