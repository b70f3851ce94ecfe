// Stand-in for the host program: the user's File Open, a host command (so the host raises
// BeforeCommandRun first, as for CL output), and the user's selection before a command (the
// --open and --select options).
using System;
using System.Linq;

namespace EspritHost
{
    public partial class Host
    {
        /// <summary>The number the stand-in gives its File Open command in BeforeCommandRun.</summary>
        public const int FileOpenCommandId = 1;

        /// <summary>Raises BeforeCommandRun for File Open when a document is open (the host always has
        /// one), then opens the file (unless an add-in took the command over).</summary>
        public void Open(string fileName)
        {
            if (Application.Document != null && Application.RaiseBeforeCommandRun(FileOpenCommandId, 0)) return;
            Application.OpenDocument(fileName);
        }

        /// <summary>Adds the object with this Key, or else the CAD feature face with it, to the
        /// document's group, as the user's selection does.</summary>
        public void Select(string key)
        {
            var document = Application.Document;
            object item = document.GraphicsCollection.FirstOrDefault(o => o.Key == key)
                       ?? (object)document.CadFiles.SelectMany(f => f.CadFeatures).SelectMany(f => f.Faces.Cast<EspritSolids.SolidFace>()).FirstOrDefault(f => f.Key == key);
            if (item == null) throw new ArgumentException("no object " + key);
            document.Group.Add(item);
        }
    }
}
