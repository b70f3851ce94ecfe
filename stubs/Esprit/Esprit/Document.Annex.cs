// Stand-in for the host API: the document's properties, custom properties, feature recognition,
// operations, solids, solid session, selection sets and system unit.
using EspritConstants;

namespace Esprit
{
    public partial class Document : IDualDocument
    {
        private DocumentProperties _documentProperties;
        private EspritProperties.CustomProperties _customProperties;
        private FeatureRecognition _featureRecognition;
        private PartOperations _partOperations;
        private Solids _solids;
        private EspritSolids.SolidSession _solidSession;
        private SelectionSets _selectionSets;

        [NotSaved]
        public DocumentProperties DocumentProperties => _documentProperties ?? (_documentProperties = new DocumentProperties());

        /// <summary>The document's own custom properties (saved with the document).</summary>
        public EspritProperties.CustomProperties CustomProperties => _customProperties ?? (_customProperties = new EspritProperties.CustomProperties());

        [NotSaved]
        public FeatureRecognition FeatureRecognition => _featureRecognition ?? (_featureRecognition = new FeatureRecognition { Owner = this });

        [NotSaved]
        public PartOperations PartOperations => _partOperations ?? (_partOperations = new PartOperations(this));

        [NotSaved]
        public Solids Solids => _solids ?? (_solids = new Solids(this));

        [NotSaved]
        public EspritSolids.SolidSession SolidSession => _solidSession ?? (_solidSession = new EspritSolids.SolidSession());

        [NotSaved]
        public SelectionSets SelectionSets => _selectionSets ?? (_selectionSets = new SelectionSets { Document = this });

        /// <summary>The selection set that the user's picks go to (Nothing: none).</summary>
        [NotSaved]
        public SelectionSet ActiveSelectionSet { get; set; }

        public espUnitType SystemUnit { get; set; } = espUnitType.espUnitMilliMeter;
    
        private HolesFeatures _holesFeatures;

        private TurningFeatureChains _turningFeatureChains;

        private AdditiveFeatures _additiveFeatures;

        private Annotations _annotations;

        private MachineOperations _machineOperations;

        [NotSaved]
        public HolesFeatures HolesFeatures => _holesFeatures ?? (_holesFeatures = new HolesFeatures(this));

        [NotSaved]
        public TurningFeatureChains TurningFeatureChains => _turningFeatureChains ?? (_turningFeatureChains = new TurningFeatureChains(this));

        [NotSaved]
        public AdditiveFeatures AdditiveFeatures => _additiveFeatures ?? (_additiveFeatures = new AdditiveFeatures(this));

        [NotSaved]
        public Annotations Annotations => _annotations ?? (_annotations = new Annotations(this));

        [NotSaved]
        public MachineOperations MachineOperations => _machineOperations ?? (_machineOperations = new MachineOperations(this));

        public Arc GetArc(string Prompt, object Option1 = null, object Option2 = null, object Option3 = null) => Pick<Arc>(Prompt);

        public Circle GetCircle(string Prompt, object Option1 = null, object Option2 = null, object Option3 = null) => Pick<Circle>(Prompt);

        public Line GetLine(string Prompt, object Option1 = null, object Option2 = null, object Option3 = null) => Pick<Line>(Prompt);

        public Segment GetSegment(string Prompt, object Option1 = null, object Option2 = null, object Option3 = null) => Pick<Segment>(Prompt);

        /// <summary>Asks the user to pick an item of an object: the pick queue's entry is "Key" or "Key,ItemIndex".</summary>
        public object GetAnyElementItem(string Prompt, ref int ItemIndex, object Filter = null)
        {
            // This stub answers from the application's pick queue instead of asking the user: the
            // front entry "Key,ItemIndex" is replaced by Key alone, and the queue is rotated so
            // that Key is back at the front for GetAnyElement to take. For example, ["a7,3","b2"]
            // becomes ["b2","a7"] and then ["a7","b2"], so a7 is picked and ItemIndex is 3.
            // ItemIndex is 1 when the entry has no index or the pick fails.
            if (Application == null || Application.PickQueue.Count == 0) return null;
            string[] parts = Application.PickQueue.Peek().Split(',');
            Application.PickQueue.Dequeue();
            Application.PickQueue.Enqueue(parts[0]);
            for (int i = 0; i < Application.PickQueue.Count - 1; i++) Application.PickQueue.Enqueue(Application.PickQueue.Dequeue());
            var picked = GetAnyElement(Prompt, Filter);
            ItemIndex = picked != null && parts.Length > 1 ? int.Parse(parts[1]) : 1;
            return picked;
        }
    
        /// <summary>Asks the user to pick an object of type T (from the application's pick queue); Nothing when cancelled.</summary>
        private T Pick<T>(string prompt) where T : GraphicObject => GetAnyElement(prompt) as T;

        public Point GetPoint(string Prompt, object Option1 = null, object Option2 = null, object Option3 = null) => Pick<Point>(Prompt);

        /// <summary>An arc object (not added to the document) around the point, in the XY plane.</summary>
        public Arc GetArc(Point CenterPoint, double Radius, double StartAngle, double EndAngle) => new Arc { X = CenterPoint.X, Y = CenterPoint.Y, Z = CenterPoint.Z, Radius = Radius, StartAngle = StartAngle, EndAngle = EndAngle };

        public Circle GetCircle(Point CenterPoint, double Radius) => new Circle { X = CenterPoint.X, Y = CenterPoint.Y, Z = CenterPoint.Z, Radius = Radius };

        public Line GetLine(Point Point, double Ux, double Uy, double Uz) => new Line { X = Point.X, Y = Point.Y, Z = Point.Z, Ux = Ux, Uy = Uy, Uz = Uz };

        public Segment GetSegment(Point StartPoint, Point EndPoint) => new Segment { XStart = StartPoint.X, YStart = StartPoint.Y, ZStart = StartPoint.Z, XEnd = EndPoint.X, YEnd = EndPoint.Y, ZEnd = EndPoint.Z };
    }
}
