// Stand-in for the host API: a graphics window's view (center, scale, matrix, state, mode). Nothing
// is drawn: Fit, Refresh, Rotate and ZoomArea keep no picture.
using EspritConstants;
using EspritGeometryBase;

namespace Esprit
{
    public partial class Window : IWindow
    {
        [NotSaved]
        public Document Document { get; set; }

        public IComPoint ViewCenter { get; set; }

        public double ViewScale { get; set; } = 1.0;

        public IComMatrix ViewMatrix { get; set; }

        public espWindowState WindowState { get; set; }

        public espViewModeType ViewMode { get; set; }

        public string Caption { get; set; } = "";

        public int HWND { get; set; }

        public void Fit() { }

        public void Refresh() { }

        public void Rotate(double Roll, double Pitch, double Yaw) { }

        public void ZoomArea(Point Corner1, Point Corner2) { }
    }
}
