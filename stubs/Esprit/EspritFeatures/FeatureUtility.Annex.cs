// Stand-in for the host API: lengths and directions along features (by their elements).
using System;
using System.Collections.Generic;
using EspritConstants;

namespace EspritFeatures
{
    public partial class FeatureUtility
    {
        /// <summary>Counter-clockwise when the area the elements enclose in the XY plane is positive (points along each element, shoelace sum).</summary>
        public espClockDirection Direction(object Feature)
        {
            var points = new List<EspritGeometryBase.IComPoint>();
            if (Feature is ComFeature f)
                foreach (var e in f.Elements)
                    if (e.ElementObject is EspritGeometryBase.ComGeoBounded b)
                        for (int i = 0; i < 16; i++) points.Add(b.PointAlong(b.Length * i / 16));
            double area = 0;
            for (int i = 0; i < points.Count; i++)
            {
                var p = points[i]; var q = points[(i + 1) % points.Count];
                area += p.X * q.Y - q.X * p.Y;
            }
            return area < 0 ? espClockDirection.espClockwise : espClockDirection.espCounterClockwise;
        }

        public double Length(object Feature) { double sum = 0; if (Feature is ComFeature f) foreach (var e in f.Elements) if (e.ElementObject is EspritGeometryBase.IComCurve c) sum += c.Length; return sum; }

        /// <summary>The 1-based element at a length along the feature, and the length along that element.</summary>
        public int ElementAlong(object Feature, double LengthAlong, ref double LengthAlongElement) { LengthAlongElement = 0; var f = Feature as ComFeature; if (f == null) return 0; double rest = LengthAlong; for (int i = 1; i <= f.Count; i++) { double len = (f[i].ElementObject as EspritGeometryBase.IComCurve)?.Length ?? 0; if (rest <= len || i == f.Count) { LengthAlongElement = rest; return i; } rest -= len; } return 0; }

        /// <summary>The length along the feature to the point (needs the host's projection: 0 here).</summary>
        public double LengthAlong(object Feature, EspritGeometryBase.IComPoint Point) => 0;
    }
}
