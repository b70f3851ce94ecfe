// Stand-in for the host API: Esprit.MachineOperations, the document's MachineOperation objects (a live view over its
// graphics collection).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class MachineOperations : GraphicObjectView<MachineOperation>
    {
        public MachineOperations(Document document) : base(document) { }
    }
}
