// Stand-in for the host API: one process step of the knowledge base and its parameter rows.
using System.Data;

namespace ESPRIT.KBMDAL.Collections.PartsFeaturesProcesses
{
    public partial class ProcessStep
    {
        /// <summary>The step's parameter rows (_ProcessStepId, _CLFileCode, _Value).</summary>
        public DataTable ParameterDataTable { get; set; }

        public DataTable GetProcessStepParameterDataTable() => ParameterDataTable;
    }
}
