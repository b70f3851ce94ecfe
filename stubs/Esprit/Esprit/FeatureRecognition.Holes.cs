// Stand-in for the host API: hole recognition on CAD features. Each CAD hole feature (one with a
// diameter) whose diameter lies in the configured range becomes a hole feature of the document,
// on the document plane whose W is the hole's axis (a new plane when none has it).
using System;
using System.Collections.Generic;
using System.Linq;
using EspritGeometry;
using EspritGeometryRoutines;

namespace Esprit
{
    public partial class FeatureRecognition
    {
        /// <summary>The document that holds this feature recognition.</summary>
        internal Document Owner { get; set; }

        /// <summary>Creates a hole feature (FeaturePtop) for each hole of CadFeatures in the range of ConfigurationHoleRecognition.</summary>
        public object[] RecognizeHoles(CadFeatures CadFeatures)
        {
            var range = Owner.Application.Configuration.ConfigurationHoleRecognition;
            var created = new List<object>();
            foreach (var feature in CadFeatures)
            {
                if (feature.Diameter <= 0 || feature.Diameter < range.MinDiameter || feature.Diameter > range.MaxDiameter) continue;
                var plane = HolePlane(feature.AxisX, feature.AxisY, feature.AxisZ);
                var ptop = Owner.FeaturePtops.Add(new Point(feature.X, feature.Y, feature.Z));
                ptop.Diameter = feature.Diameter;
                ptop.Depth = feature.Depth;
                ptop.Plane = plane;
                created.Add(ptop);
            }
            return created.ToArray();
        }

        /// <summary>The document's plane whose W is the axis; a new one (at the origin, U from X or else Y) when none is.</summary>
        private Plane HolePlane(double x, double y, double z)
        {
            var w = new ComVector(x, y, z);
            w.Normalize();
            var found = Owner.Planes.FirstOrDefault(p => w.IsSame(new ComVector(p.Wx, p.Wy, p.Wz)));
            if (found != null) return found;
            // U: the X axis (or the Y axis for a hole along X) without its part along W; V = W x U.
            var geo = new GeoUtility();
            var u = Math.Abs(w.X) > 0.9 ? new ComVector(0, 1, 0) : new ComVector(1, 0, 0);
            double along = geo.DotProduct(u, w);
            u.SetXyz(u.X - along * w.X, u.Y - along * w.Y, u.Z - along * w.Z);
            u.Normalize();
            var v = geo.CrossProduct(w, u);
            var plane = Owner.Planes.Add("");
            plane.Ux = u.X; plane.Uy = u.Y; plane.Uz = u.Z;
            plane.Vx = v.X; plane.Vy = v.Y; plane.Vz = v.Z;
            plane.Wx = w.X; plane.Wy = w.Y; plane.Wz = w.Z;
            return plane;
        }
    }
}
