// Stand-in for the host API: the document's selection group, its pick method (answered from
// the application's pick queue) and its machining type.
using System;
using System.Collections.Generic;
using System.Linq;
using EspritConstants;

namespace Esprit
{
    public partial class Document
    {
        private Group _group;

        /// <summary>The selection group.</summary>
        [NotSaved]
        public Group Group => _group ?? (_group = new Group());

        public espMachiningType MachiningType { get; set; }

        /// <summary>
        /// Asks the user to pick an object of one of the given types. The stand-in takes the next key
        /// of the application's pick queue; an empty queue, an unknown key or an object of another
        /// type is a cancelled pick (Nothing).
        /// </summary>
        public object GetAnyElement(string Prompt, object Filter = null)
        {
            if (Application == null || Application.PickQueue.Count == 0) return null;
            string key = Application.PickQueue.Dequeue();
            var obj = GraphicsCollection.FirstOrDefault(o => o.Key == key);
            if (obj == null) return null;
            var types = new List<espGraphicObjectType>();
            if (Filter is Array a) { foreach (var t in a) types.Add((espGraphicObjectType)Convert.ToInt32(t)); }
            else if (Filter != null && !(Filter is System.Reflection.Missing)) types.Add((espGraphicObjectType)Convert.ToInt32(Filter));
            if (types.Count > 0 && !types.Contains(obj.GraphicObjectType)) return null;
            return obj;
        }
    }
}
