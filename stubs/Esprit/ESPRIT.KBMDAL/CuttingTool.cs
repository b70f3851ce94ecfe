// Stand-in for the host API: one cutting tool of the knowledge base and its parameter rows.
using System.Data;

namespace ESPRIT.KBMDAL.Collections.CuttingTools
{
    public partial class CuttingTool
    {
        /// <summary>The tool's parameter rows (_CuttingToolId, _CLFileCode, _Value).</summary>
        public DataTable ParameterDataTable { get; set; }

        public DataTable GetCuttingToolParameterDataTable() => ParameterDataTable;
    }
}
