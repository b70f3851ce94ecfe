// Stand-in for the host API: ESPRIT.KBMDAL's process steps of the knowledge base. The stand-in
// has no knowledge base, so Fill finds none.
using System;
using System.Collections.Generic;

namespace ESPRIT.KBMDAL.Collections.PartsFeaturesProcesses
{
    public partial class ProcessSteps : List<ProcessStep>
    {
        /// <summary>Loads the process steps of the knowledge-base record with this id (none in the stand-in).</summary>
        public void Fill(Guid id) => Clear();
    }
}
