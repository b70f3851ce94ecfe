// Stand-in for the host API: a selection set's document and the moves it applies to its items.
// The moves act on the points of the set (real arithmetic), a translate also on its solids'
// triangles; other objects stay where they are.
using System;
using System.Linq;
using EspritConstants;

namespace Esprit
{
    public partial class SelectionSet : ISelectionSet
    {
        /// <summary>The document whose SelectionSets made the set.</summary>
        public Document Document { get; set; }

        /// <summary>When True, copies made by the moves are added to the set.</summary>
        public bool AddCopiesToSelectionSet { get; set; }

        /// <summary>Adds the items of the document's selection group.</summary>
        public void AddGroup()
        {
            if (Document == null) return;
            foreach (var item in Document.Group.ToList()) Add(item);
        }

        public void Translate(double dx, double dy, double dz, int copies = 0)
        {
            Move(copies, (p, n) => new[] { p[0] + n * dx, p[1] + n * dy, p[2] + n * dz });
            if (copies <= 0) foreach (var solid in _items.OfType<Solid>()) solid.Translate(dx, dy, dz);
        }

        /// <summary>Maps the points from the plane's coordinates to global ones, or the other way.</summary>
        public void AlignPlane(Plane plane, espAlignPlaneMode mode, int copies = 0)
        {
            Move(copies, (p, n) => mode == espAlignPlaneMode.espPlaneToGlobal
                ? new[] { plane.X + p[0] * plane.Ux + p[1] * plane.Vx + p[2] * plane.Wx,
                          plane.Y + p[0] * plane.Uy + p[1] * plane.Vy + p[2] * plane.Wy,
                          plane.Z + p[0] * plane.Uz + p[1] * plane.Vz + p[2] * plane.Wz }
                : new[] { (p[0] - plane.X) * plane.Ux + (p[1] - plane.Y) * plane.Uy + (p[2] - plane.Z) * plane.Uz,
                          (p[0] - plane.X) * plane.Vx + (p[1] - plane.Y) * plane.Vy + (p[2] - plane.Z) * plane.Vz,
                          (p[0] - plane.X) * plane.Wx + (p[1] - plane.Y) * plane.Wy + (p[2] - plane.Z) * plane.Wz });
        }

        /// <summary>Scales the points about the center point.</summary>
        public void ScaleUniform(object center, double factor, bool copy)
        {
            var c = center as Point ?? new Point();
            Move(copy ? 1 : 0, (p, n) => new[] { c.X + (p[0] - c.X) * factor, c.Y + (p[1] - c.Y) * factor, c.Z + (p[2] - c.Z) * factor });
        }

        /// <summary>Mirrors the points across the line (an Esprit.Line).</summary>
        public void Symmetry(object axis, bool copy, bool keepAttributes)
        {
            if (!(axis is Line l)) return;
            double len = Math.Sqrt(l.Ux * l.Ux + l.Uy * l.Uy + l.Uz * l.Uz);
            if (len == 0) return;
            double ux = l.Ux / len, uy = l.Uy / len, uz = l.Uz / len;
            Move(copy ? 1 : 0, (p, n) =>
            {
                double t = (p[0] - l.X) * ux + (p[1] - l.Y) * uy + (p[2] - l.Z) * uz;
                return new[] { 2 * (l.X + t * ux) - p[0], 2 * (l.Y + t * uy) - p[1], 2 * (l.Z + t * uz) - p[2] };
            });
        }

        /// <summary>No copies: moves each point. Copies: adds copy n (1..copies) of each point to the document.</summary>
        private void Move(int copies, Func<double[], int, double[]> map)
        {
            foreach (var point in _items.OfType<Point>().ToList())
            {
                var xyz = new[] { point.X, point.Y, point.Z };
                if (copies <= 0)
                {
                    var moved = map(xyz, 1);
                    point.X = moved[0]; point.Y = moved[1]; point.Z = moved[2];
                    continue;
                }
                for (int n = 1; n <= copies; n++)
                {
                    var c = map(xyz, n);
                    var copy = new Point(c[0], c[1], c[2]) { Color = point.Color, Layer = point.Layer };
                    Document?.GraphicsCollection.Add(copy);
                    if (AddCopiesToSelectionSet) Add(copy);
                }
            }
        }
    }
}
