// Stand-in for the host API: Esprit.PartOperations (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class PartOperations : GraphicObjectView<PartOperation>
    {
        public PartOperations(Document document) : base(document) { }
    }
}
