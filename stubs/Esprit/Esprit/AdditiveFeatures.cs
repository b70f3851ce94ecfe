// Stand-in for the host API: Esprit.AdditiveFeatures, the document's AdditiveFeature objects (a live view over its
// graphics collection).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class AdditiveFeatures : GraphicObjectView<AdditiveFeature>
    {
        public AdditiveFeatures(Document document) : base(document) { }
    }
}
