// Stand-in for the host API: reading and writing ASCII STL files for the solids that keep their
// triangles (the corners' x y z, three corners a triangle).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using EspritGeometry;
using EspritGeometryRoutines;

namespace Esprit
{
    internal static class StlFile
    {
        /// <summary>The corners of an ASCII STL file's triangles (its "vertex x y z" lines).</summary>
        internal static List<double> Read(string fileName) =>
            File.ReadLines(fileName).Select(l => l.Trim()).Where(l => l.StartsWith("vertex ", StringComparison.OrdinalIgnoreCase))
                .SelectMany(l => Parse(l.Substring(7))).ToList();

        /// <summary>The numbers of a text of numbers separated by spaces.</summary>
        internal static IEnumerable<double> Parse(string text) =>
            (text ?? "").Split((char[])null, StringSplitOptions.RemoveEmptyEntries).Select(s => double.Parse(s, NumberStyles.Float, CultureInfo.InvariantCulture));

        /// <summary>The numbers as a text separated by spaces (0 for -0).</summary>
        internal static string Format(IEnumerable<double> numbers) =>
            string.Join(" ", numbers.Select(n => (n + 0.0).ToString("R", CultureInfo.InvariantCulture)));

        /// <summary>Writes the triangles as an ASCII STL file, each with the normal of its corners' turn.</summary>
        internal static void Write(string fileName, string name, IList<double> c)
        {
            var text = new StringBuilder("solid " + name + "\n");
            for (int i = 0; i + 8 < c.Count; i += 9)
            {
                var n = new GeoUtility().CrossProduct(new ComVector(c[i + 3] - c[i], c[i + 4] - c[i + 1], c[i + 5] - c[i + 2]),
                                                      new ComVector(c[i + 6] - c[i], c[i + 7] - c[i + 1], c[i + 8] - c[i + 2]));
                if (n.Length > 0) n.Normalize();
                text.Append("  facet normal " + Format(new[] { n.X, n.Y, n.Z }) + "\n    outer loop\n");
                for (int k = i; k < i + 9; k += 3) text.Append("      vertex " + Format(c.Skip(k).Take(3)) + "\n");
                text.Append("    endloop\n  endfacet\n");
            }
            File.WriteAllText(fileName, text.Append("endsolid " + name + "\n").ToString());
        }
    }
}
