// Stand-in for the host API: making a work coordinate the document's active one.
namespace Esprit
{
    public partial class WorkCoordinate
    {
        /// <summary>Makes this the document's active work coordinate.</summary>
        public void Activate()
        {
            if (Owner != null) Owner.ActiveWorkCoordinate = this;
        }
    }
}
