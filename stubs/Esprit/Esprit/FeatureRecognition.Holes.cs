// Stand-in for the host API: hole recognition on CAD features. Each CAD hole feature (one with a
// diameter) whose diameter lies in the configured range becomes a hole feature of the document,
// on the document plane whose W is the hole's axis (a new plane when none has it).
using System;
using System.Collections.Generic;
using System.Linq;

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
            double length = Math.Sqrt(x * x + y * y + z * z);
            double[] w = { x / length, y / length, z / length };
            var found = Owner.Planes.FirstOrDefault(p => Math.Abs(p.Wx - w[0]) < 1e-6 && Math.Abs(p.Wy - w[1]) < 1e-6 && Math.Abs(p.Wz - w[2]) < 1e-6);
            if (found != null) return found;
            // U: the X axis (or the Y axis for a hole along X) without its part along W; V = W x U.
            double[] u = Math.Abs(w[0]) > 0.9 ? new double[] { 0, 1, 0 } : new double[] { 1, 0, 0 };
            double along = u[0] * w[0] + u[1] * w[1] + u[2] * w[2];
            for (int i = 0; i < 3; i++) u[i] -= along * w[i];
            double uLength = Math.Sqrt(u[0] * u[0] + u[1] * u[1] + u[2] * u[2]);
            for (int i = 0; i < 3; i++) u[i] /= uLength;
            var plane = Owner.Planes.Add("");
            plane.Ux = u[0]; plane.Uy = u[1]; plane.Uz = u[2];
            plane.Vx = w[1] * u[2] - w[2] * u[1]; plane.Vy = w[2] * u[0] - w[0] * u[2]; plane.Vz = w[0] * u[1] - w[1] * u[0];
            plane.Wx = w[0]; plane.Wy = w[1]; plane.Wz = w[2];
            return plane;
        }
    }
}
