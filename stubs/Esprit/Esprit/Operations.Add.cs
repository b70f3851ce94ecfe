// Stand-in for the host API: creating an operation from a technology, for a feature or none.
using EspritTechnology;

namespace Esprit
{
    public partial class Operations
    {
        /// <summary>Creates an operation with this technology and adds it to the document.</summary>
        public Operation Add(ITechnology Technology, object Feature = null)
        {
            if (Technology == null) throw new System.ArgumentNullException(nameof(Technology));
            return Create(new Operation { Technology = Technology });
        }
    }
}
