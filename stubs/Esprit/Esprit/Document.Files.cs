// Stand-in for the host API: the document's redraw switch, origin, merged CAD files and copies.
using System.Linq;

namespace Esprit
{
    public partial class Document
    {
        private readonly EspritCollection<CadFile> _cadFiles = new EspritCollection<CadFile>();

        /// <summary>Nesting count of SuspendRedraw calls not yet resumed.</summary>
        [NotSaved]
        public int RedrawSuspended { get; private set; }

        public void SuspendRedraw() => RedrawSuspended++;

        public void ResumeRedraw() { if (RedrawSuspended > 0) RedrawSuspended--; }

        /// <summary>The CAD files merged into the document (saved with it, with their features).</summary>
        public EspritCollection<CadFile> CadFiles => _cadFiles;

        /// <summary>Merges a file: the stand-in's own document file brings its objects, any file counts as a CAD file.
        /// A solid model file (any file but an .xml document) becomes a solid of the document; an .stl
        /// file (ASCII) gives it the file's triangles.</summary>
        public void MergeFile(string FileName)
        {
            if (!System.IO.File.Exists(FileName)) throw new System.IO.FileNotFoundException(FileName);
            _cadFiles.Add(new CadFile { FileName = FileName });
            if (!string.Equals(System.IO.Path.GetExtension(FileName), ".xml", System.StringComparison.OrdinalIgnoreCase))
            {
                var solid = new Solid();
                if (string.Equals(System.IO.Path.GetExtension(FileName), ".stl", System.StringComparison.OrdinalIgnoreCase))
                    solid.Corners.AddRange(StlFile.Read(FileName));
                GraphicsCollection.Add(solid);
            }
        }

        /// <summary>Writes the document to another file; the document keeps its own file name. An .stl
        /// file takes the triangles of the selection group's solids as an ASCII STL.</summary>
        public void SaveCopyAs(string FileName)
        {
            if (string.Equals(System.IO.Path.GetExtension(FileName), ".stl", System.StringComparison.OrdinalIgnoreCase))
            {
                StlFile.Write(FileName, Name, Group.OfType<Solid>().SelectMany(s => s.Corners).ToList());
                return;
            }
            string own = this.FileName;
            SaveAs(FileName);
            this.FileName = own;
        }

        /// <summary>Moves the document origin to the point: every point object is shifted by minus its coordinates.</summary>
        public void MoveP0(Point Point)
        {
            double dx = Point.X, dy = Point.Y, dz = Point.Z;
            foreach (var p in GraphicsCollection.OfType<Point>().ToList())
            {
                p.X -= dx; p.Y -= dy; p.Z -= dz;
            }
        }
    }
}
