// Stand-in for the host API: the document's typed collections of geometry and features, live
// views over its graphics collection.
namespace Esprit
{
    public partial class Document
    {
        private Arcs _arcs;
        private Circles _circles;
        private Curves _curves;
        private DraftConicFeatures _draftConicFeatures;
        private FeatureChains _featureChains;
        private FeatureSets _featureSets;
        private FreeFormFeatures _freeFormFeatures;
        private Lines _lines;
        private Points _points;
        private RuledFeatures _ruledFeatures;
        private Segments _segments;

        [NotSaved]
        public Arcs Arcs => _arcs ?? (_arcs = new Arcs(this));

        [NotSaved]
        public Circles Circles => _circles ?? (_circles = new Circles(this));

        [NotSaved]
        public Curves Curves => _curves ?? (_curves = new Curves(this));

        [NotSaved]
        public DraftConicFeatures DraftConicFeatures => _draftConicFeatures ?? (_draftConicFeatures = new DraftConicFeatures(this));

        [NotSaved]
        public FeatureChains FeatureChains => _featureChains ?? (_featureChains = new FeatureChains(this));

        [NotSaved]
        public FeatureSets FeatureSets => _featureSets ?? (_featureSets = new FeatureSets(this));

        [NotSaved]
        public FreeFormFeatures FreeFormFeatures => _freeFormFeatures ?? (_freeFormFeatures = new FreeFormFeatures(this));

        [NotSaved]
        public Lines Lines => _lines ?? (_lines = new Lines(this));

        [NotSaved]
        public Points Points => _points ?? (_points = new Points(this));

        [NotSaved]
        public RuledFeatures RuledFeatures => _ruledFeatures ?? (_ruledFeatures = new RuledFeatures(this));

        [NotSaved]
        public Segments Segments => _segments ?? (_segments = new Segments(this));
    }
}
