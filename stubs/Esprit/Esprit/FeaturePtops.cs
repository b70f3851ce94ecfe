// Stand-in for the host API: Esprit.FeaturePtops, the document's point features (a live view
// over its graphics collection).
namespace Esprit
{
    public partial class FeaturePtops : GraphicObjectView<FeaturePtop>
    {
        public FeaturePtops(Document document) : base(document) { }

        /// <summary>Creates a point feature with its first point.</summary>
        public FeaturePtop Add(Point Point)
        {
            var ptop = new FeaturePtop();
            if (Point != null) ptop.Add(Point);
            return Create(ptop);
        }
    }
}
