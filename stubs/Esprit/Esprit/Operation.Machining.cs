// Stand-in for the host API: what an operation machines and where: its feature, its work
// coordinate and its suppression state.
namespace Esprit
{
    public partial class Operation
    {
        /// <summary>The feature the operation machines (null: none).</summary>
        public IFeature Feature { get; set; }

        /// <summary>The work coordinate the operation is output in (null: none).</summary>
        public WorkCoordinate WorkCoordinate { get; set; }

        public bool Suppress { get; set; }
    }
}
