// Stand-in for the host API: EspritFeatures.ComFeatureClass, the feature geometry object that
// the files create with New (its elements in order, its feature type and machining values).
using System;
using System.Collections.Generic;

namespace EspritFeatures
{
    public partial class ComFeatureClass : ComFeature, IComDraftConicFeature
    {
        public geoFeatureType FeatureType { get; set; }

        public int CutSide { get; set; }

        public int MaterialRemoval { get; set; }

        public double Depth { get; set; }

        public double Draft { get; set; }

        /// <summary>A ruled feature built from this draft conic feature (same elements).</summary>
        public ComFeature CreateRuledFeature()
        {
            var ruled = new ComFeatureClass { FeatureType = geoFeatureType.geoFEATURERULED, CutSide = CutSide, MaterialRemoval = MaterialRemoval };
            foreach (var element in Elements) ruled.Add(element);
            return ruled;
        }
    }
}
