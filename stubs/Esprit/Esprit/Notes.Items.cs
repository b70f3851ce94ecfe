// Stand-in for the host API: a Notes object's notes (1-based).
using System.Collections.Generic;

namespace Esprit
{
    public partial class Notes
    {
        /// <summary>The notes, in order.</summary>
        public List<Note> Items { get; } = new List<Note>();

        [NotSaved]
        public int Count => Items.Count;

        /// <summary>The note at a 1-based index.</summary>
        public Note this[int Index] => Items[Index - 1];
    }
}
