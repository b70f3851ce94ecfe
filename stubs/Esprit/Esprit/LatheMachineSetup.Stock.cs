// Stand-in for the host API: a lathe machine setup's start position and the length of stock one
// part takes.
namespace Esprit
{
    public partial class LatheMachineSetup
    {
        public double StartPositionZ { get; set; }

        public double PartStockLength { get; set; }
    }
}
