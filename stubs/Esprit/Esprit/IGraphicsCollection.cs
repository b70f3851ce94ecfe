// Stand-in for the host API: Esprit.IGraphicsCollection, adding one geometry element as a document object.
namespace Esprit
{
    public partial interface IGraphicsCollection
    {
        IGraphicObject Add(object Element);
    }
}
