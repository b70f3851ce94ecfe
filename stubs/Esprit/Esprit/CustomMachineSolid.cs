// Stand-in for the host API: Esprit.CustomMachineSolid, an STL solid of a machine setup and how
// it is shown and carried. An embedded solid keeps the triangles of its STL file (saved with the
// document); the document file keeps the axis that carries it by its label.
using EspritConstants;

namespace Esprit
{
    public partial class CustomMachineSolid
    {
        private string _stlFileName = "";
        private bool _embedFile;
        private string _axisLabel;

        public string Name { get; set; } = "";
        public string StlFileName { get => _stlFileName; set { _stlFileName = value; Embed(); } }
        /// <summary>An OLE colour.</summary>
        public uint Color { get; set; }
        public bool DefaultAxis { get; set; }
        public bool EmbedFile { get => _embedFile; set { _embedFile = value; Embed(); } }
        public bool IgnoreCollisions { get; set; }
        public bool Suppress { get; set; }
        public int Transparency { get; set; }
        public espSpindleLocationType SpindleLocation { get; set; }
        /// <summary>The axis that carries it; the document file keeps its label (AxisLabel).</summary>
        [NotSaved]
        public CustomMachineAxis Axis { get; set; }

        /// <summary>The label of the axis that carries it, as the document file keeps it.</summary>
        public string AxisLabel { get => Axis?.Label ?? _axisLabel; set => _axisLabel = value; }

        /// <summary>The triangles of the STL file taken in while EmbedFile is set (corners' x y z, numbers separated by spaces).</summary>
        public string Triangles { get; set; }

        /// <summary>Takes in the STL file's triangles when the file is to be embedded and is there.</summary>
        private void Embed()
        {
            if (_embedFile && System.IO.File.Exists(_stlFileName)) Triangles = StlFile.Format(StlFile.Read(_stlFileName));
        }
    }
}
