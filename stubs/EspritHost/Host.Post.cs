// Stand-in for the host program: CL output, which the user starts as a host command, so the
// host raises BeforeCommandRun first and then the CL output events of each operation.
namespace EspritHost
{
    public partial class Host
    {
        /// <summary>The number the stand-in gives its CL output command in BeforeCommandRun.</summary>
        public const int ClOutputCommandId = 0;

        /// <summary>Raises BeforeCommandRun for CL output, then outputs every operation to the file (unless an add-in took the command over).</summary>
        public void Post(string fileName)
        {
            if (Application.RaiseBeforeCommandRun(ClOutputCommandId, 0)) return;
            Application.Document.Operations.OutputClfile(fileName);
        }
    }
}
