// Stand-in for the host API: creating a dimension among the document's annotations.
namespace Esprit
{
    public partial class Annotations
    {
        /// <summary>Creates an empty dimension in the document and returns it.</summary>
        public Dimension AddDimension() => Create(new Dimension());
    }
}
