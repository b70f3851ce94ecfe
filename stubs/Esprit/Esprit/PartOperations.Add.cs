// Stand-in for the host API: creating an operation from a technology, for a feature or none.
using EspritTechnology;

namespace Esprit
{
    public partial class PartOperations
    {
        /// <summary>Creates an operation with this technology (and feature) and adds it to the document.</summary>
        public PartOperation Add(ITechnology Technology, IFeature Feature, object Options = null)
        {
            if (Technology == null) throw new System.ArgumentNullException(nameof(Technology));
            return Create(new PartOperation { Technology = Technology, Feature = Feature });
        }
    }
}
