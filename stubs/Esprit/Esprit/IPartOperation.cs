// Stand-in for the host API: Esprit.IPartOperation, an operation of the part with its child
// operations (1-based).
namespace Esprit
{
    public partial interface IPartOperation : IGraphicObject
    {
        /// <summary>The number of child operations.</summary>
        int Count { get; }

        /// <summary>The child operation at a 1-based index.</summary>
        PartOperation this[int Index] { get; }
    }
}
