// Stand-in for the host API: the document's undo transactions, saved flag, refresh, and the text
// form of a selection ("key,index|key,index": an object's Key and 0 for the whole object).
using System;
using System.Collections.Generic;
using System.Linq;

namespace Esprit
{
    public partial class Document
    {
        private int _undoDepth;

        /// <summary>False once something changed since the last save.</summary>
        [NotSaved]
        public bool Saved { get; set; } = true;

        public void OpenUndoTransaction() => _undoDepth++;

        public void CloseUndoTransaction(bool commit = true) { if (_undoDepth > 0) _undoDepth--; }

        /// <summary>Redraws the document (nothing to draw here).</summary>
        public void Refresh() { }

        public string EncodeTechnologyGeometry(object Objects)
        {
            var items = ((System.Collections.IEnumerable)Objects).Cast<object>();
            return string.Join("|", items.OfType<GraphicObject>().Select(o => o.Key + ",0"));
        }

        /// <summary>The objects the text names, in order (Nothing for one that no longer exists).</summary>
        public object DecodeTechnologyGeometry(string EncodedString)
        {
            var result = new List<object>();
            foreach (var part in (EncodedString ?? "").Split(new[] { '|' }, StringSplitOptions.RemoveEmptyEntries))
            {
                string key = part.Split(',')[0];
                result.Add(GraphicsCollection.FirstOrDefault(o => o.Key == key));
            }
            return result.ToArray();
        }
    }
}
