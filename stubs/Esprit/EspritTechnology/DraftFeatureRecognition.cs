// Stand-in for the host API: the technology of draft feature recognition.
using EspritConstants;

namespace EspritTechnology
{
    public partial class DraftFeatureRecognition : Technology
    {
        public DraftFeatureRecognition() { }

        public DraftFeatureRecognition(espTechnologyType technologyType, espUnitType unit) : base(technologyType, unit) { }

        public bool DisplayErrorMessages { get; set; }

        public espDraftFeatureType PartType { get; set; }

        public espDraftFeaturePriority Priority { get; set; }
    }
}
