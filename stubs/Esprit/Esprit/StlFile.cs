// Stand-in for the host API: reading and writing ASCII STL files for the solids that keep their
// triangles (the corners' x y z, three corners a triangle).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;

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
                double ux = c[i + 3] - c[i], uy = c[i + 4] - c[i + 1], uz = c[i + 5] - c[i + 2];
                double vx = c[i + 6] - c[i], vy = c[i + 7] - c[i + 1], vz = c[i + 8] - c[i + 2];
                double nx = uy * vz - uz * vy, ny = uz * vx - ux * vz, nz = ux * vy - uy * vx;
                double length = Math.Sqrt(nx * nx + ny * ny + nz * nz);
                if (length > 0) { nx /= length; ny /= length; nz /= length; }
                text.Append("  facet normal " + Format(new[] { nx, ny, nz }) + "\n    outer loop\n");
                for (int k = i; k < i + 9; k += 3) text.Append("      vertex " + Format(c.Skip(k).Take(3)) + "\n");
                text.Append("    endloop\n  endfacet\n");
            }
            File.WriteAllText(fileName, text.Append("endsolid " + name + "\n").ToString());
        }
    }
}
