// Stand-in for the host API: Esprit.Planes, the document's work planes (a live view over its
// graphics collection).
namespace Esprit
{
    public partial class Planes : GraphicObjectView<Plane>
    {
        public Planes(Document document) : base(document) { }

        /// <summary>Creates a plane (XYZ axes at the origin) with this name.</summary>
        public Plane Add(string Name) => Create(new Plane { Name = Name ?? "" });
    }
}
