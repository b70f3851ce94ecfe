// Stand-in for the host API: Esprit.HolesFeatures, the document's HolesFeature objects (a live view over its
// graphics collection).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class HolesFeatures : GraphicObjectView<HolesFeature>
    {
        public HolesFeatures(Document document) : base(document) { }
    }
}
