// Stand-in for the host API: the document's file properties (path and last save time).
using System;

namespace Esprit
{
    public partial class DocumentProperties : IDocumentProperties
    {
        /// <summary>The document's full file name; empty while it was never saved.</summary>
        public string Path { get; set; } = "";

        public DateTime DateLastSaved { get; set; }
    }
}
