// Stand-in for the host API: Esprit.CadFeatures (a host collection), the features of a CAD file
// (1-based Item, Count, Add, Remove, For Each). Features of one pattern share a Pattern name.
using System.Linq;

namespace Esprit
{
    public partial class CadFeatures : EspritCollection<CadFeature>
    {
        /// <summary>The features made from any of the given solid faces (an array of faces).</summary>
        public CadFeatures GetCadFeaturesFromFaces(object Faces)
        {
            var faces = ((System.Collections.IEnumerable)Faces).Cast<object>().ToList();
            var found = new CadFeatures();
            foreach (var feature in this)
                if (feature.Faces.Cast<object>().Any(faces.Contains)) found.Add(feature);
            return found;
        }

        /// <summary>Adds the features of AllFeatures that belong to a pattern of one of these features.</summary>
        public void PropagatePatternFeatures(CadFeatures AllFeatures)
        {
            var patterns = this.Where(f => !string.IsNullOrEmpty(f.Pattern)).Select(f => f.Pattern).ToList();
            foreach (var feature in AllFeatures)
                if (patterns.Contains(feature.Pattern) && !_items.Contains(feature)) Add(feature);
        }
    }
}
