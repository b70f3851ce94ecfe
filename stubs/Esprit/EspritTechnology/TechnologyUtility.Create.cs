// Stand-in for the host API: the technology utility's factory and type questions. A created
// technology starts with no parameters of its own; tools are Tool objects, draft feature
// recognition is a DraftFeatureRecognition.
using System;
using System.Collections.Generic;
using System.Linq;
using EspritConstants;

namespace EspritTechnology
{
    public partial class TechnologyUtility
    {
        private readonly Dictionary<string, object> _icons = new Dictionary<string, object>();

        /// <summary>A new technology of the type; a number that names no technology type throws.</summary>
        public Technology CreateTechnology(espTechnologyType TechnologyType, espUnitType Unit)
        {
            if (!Enum.IsDefined(typeof(espTechnologyType), TechnologyType))
                throw new ArgumentException("Unknown technology type " + (int)TechnologyType);
            if (IsTool(TechnologyType)) return new Tool(TechnologyType, Unit);
            if (TechnologyType == espTechnologyType.esprit_draft_feature_recognition || TechnologyType == espTechnologyType.espDraftFeatureRecognition) return new DraftFeatureRecognition(TechnologyType, Unit);
            return new Technology(TechnologyType, Unit);
        }

        /// <summary>True for the tool types (end mills to inserts, one block of the enum), false for operations.</summary>
        public bool IsTool(espTechnologyType TechnologyType) =>
            TechnologyType >= espTechnologyType.espEndMill && TechnologyType <= espTechnologyType.espMiniBoringInsert;

        /// <summary>Keeps the picture shown for a technology type and sub-type at one size.</summary>
        public void RegisterIcon(espTechnologyType TechnologyType, int TechnologySubType, int Size, object Picture)
            => _icons[(int)TechnologyType + "/" + TechnologySubType + "/" + Size] = Picture;

        /// <summary>The technologies as text: one line a technology, one "code=value" pair a parameter.</summary>
        public string SaveProcessToString(object Technologies)
        {
            var lines = ((System.Collections.IEnumerable)Technologies).OfType<ITechnology>()
                .Select(t => (int)t.TechnologyType + ";" + t.Name + ";" +
                    string.Join(";", t.Cast<Parameter>().Select(p => p.ClCode + "=" + Convert.ToString(p.Value, System.Globalization.CultureInfo.InvariantCulture))));
            return string.Join("\n", lines);
        }
    }
}
