// Stand-in for the host API: a plane's document, work flag and activation.
namespace Esprit
{
    public partial class Plane : IPlane
    {
        public Document Document => Owner;

        public bool IsWork { get; set; }

        /// <summary>Makes this the document's active plane.</summary>
        public void Activate()
        {
            if (Owner != null) Owner.ActivePlane = this;
        }
    }
}
