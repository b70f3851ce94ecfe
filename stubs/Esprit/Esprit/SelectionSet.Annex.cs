// Stand-in for the host API: transforming the set's objects (the stand-in moves none) and emptying it.
using System;
using System.Collections.Generic;
using System.Linq;
using EspritConstants;

namespace Esprit
{
    public partial class SelectionSet
    {
        public void RemoveAll() => Clear();

        public void Rotate(object Line, double Angle, int Copies = 0) { }

        public void ProjectNormal(object Plane, bool Copy = false) { }

        public void Mirror(object Plane, bool Copy = false, bool Reverse = false) { }

        /// <summary>The box around the set's objects (their points and element ends), in document coordinates.</summary>
        public ESPBOUNDINGBOX Box3D(object Matrix = null)
        {
            var points = new List<Point>();
            foreach (var item in this)
            {
                if (item is Point p) { points.Add(p); continue; }
                foreach (var t in new[] { espExtremityType.espExtremityStart, espExtremityType.espExtremityEnd })
                {
                    var e = Feature.ExtremityOf(item, t);
                    if (e != null) points.Add(e);
                }
            }
            var box = new ESPBOUNDINGBOX();
            if (points.Count == 0) return box;
            box.MinPointx = points.Min(q => q.X); box.MinPointy = points.Min(q => q.Y); box.MinPointz = points.Min(q => q.Z);
            box.MaxPointx = points.Max(q => q.X); box.MaxPointy = points.Max(q => q.Y); box.MaxPointz = points.Max(q => q.Z);
            return box;
        }
    }
}
