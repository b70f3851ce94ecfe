// Stand-in for the host API: the document's windows, active plane and work coordinates.
namespace Esprit
{
    public partial class Document
    {
        private Windows _windows;
        private WorkCoordinates _workCoordinates;

        [NotSaved]
        public Windows Windows => _windows ?? (_windows = new Windows());

        public Plane ActivePlane { get; set; }

        [NotSaved]
        public WorkCoordinates WorkCoordinates => _workCoordinates ?? (_workCoordinates = new WorkCoordinates(this));

        public WorkCoordinate ActiveWorkCoordinate { get; set; }
    }
}
