// Stand-in for the host API: Esprit.TurningFeatureChains, the document's TurningFeatureChain objects (a live view over its
// graphics collection).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class TurningFeatureChains : GraphicObjectView<TurningFeatureChain>
    {
        public TurningFeatureChains(Document document) : base(document) { }
    }
}
