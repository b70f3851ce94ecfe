// Stand-in for the host API: Esprit.Annotations, the document's Annotation objects (a live view over its
// graphics collection).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class Annotations : GraphicObjectView<Annotation>
    {
        public Annotations(Document document) : base(document) { }
    }
}
