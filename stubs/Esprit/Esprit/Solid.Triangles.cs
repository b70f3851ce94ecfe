// Stand-in for the host API: the triangles of a solid read from an ASCII STL file (saved with the
// document) and their moves.
using System.Collections.Generic;

namespace Esprit
{
    public partial class Solid
    {
        /// <summary>The corners of its triangles: x y z each, three corners a triangle.</summary>
        internal List<double> Corners { get; } = new List<double>();

        /// <summary>The corners as the document file keeps them (numbers separated by spaces).</summary>
        public string Triangles
        {
            get => Corners.Count == 0 ? null : StlFile.Format(Corners);
            set { Corners.Clear(); Corners.AddRange(StlFile.Parse(value)); }
        }

        /// <summary>Moves its triangles.</summary>
        internal void Translate(double dx, double dy, double dz)
        {
            for (int i = 0; i < Corners.Count; i++) Corners[i] += i % 3 == 0 ? dx : i % 3 == 1 ? dy : dz;
        }
    }
}
