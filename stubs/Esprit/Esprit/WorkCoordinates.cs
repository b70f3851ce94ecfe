// Stand-in for the host API: the document's work coordinates.
namespace Esprit
{
    public partial class WorkCoordinates : GraphicObjectView<WorkCoordinate>
    {
        public WorkCoordinates(Document document) : base(document) { }

        /// <summary>Creates a work coordinate with this name on the active plane (without one, on a new plane of the same name).</summary>
        public WorkCoordinate Add(string Name) =>
            Create(new WorkCoordinate { Name = Name ?? "", Plane = _document.ActivePlane ?? new Plane { Name = Name ?? "" } });
    }
}
