// Stand-in for the host API: Esprit.Solids, the document's solids (a live view over its
// graphics collection).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class Solids : GraphicObjectView<Solid>
    {
        public Solids(Document document) : base(document) { }
    }
}
