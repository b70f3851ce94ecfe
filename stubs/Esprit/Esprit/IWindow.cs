// Stand-in for the host API: a graphics window of the document.
using EspritGeometryBase;

namespace Esprit
{
    public interface IWindow
    {
        Document Document { get; }

        IComPoint ViewCenter { get; set; }

        double ViewScale { get; set; }

        void Fit();

        void Refresh();
    }
}
