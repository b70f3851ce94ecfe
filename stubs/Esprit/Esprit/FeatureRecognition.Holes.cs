// Stand-in for the host API: hole recognition on CAD features. Each CAD hole feature (one with a
// diameter) whose diameter lies in the configured range becomes a hole feature of the document.
using System.Collections.Generic;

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
                var ptop = Owner.FeaturePtops.Add(new Point(feature.X, feature.Y, feature.Z));
                ptop.Diameter = feature.Diameter;
                ptop.Depth = feature.Depth;
                created.Add(ptop);
            }
            return created.ToArray();
        }
    }
}
