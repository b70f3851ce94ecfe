// Stand-in for the host API: Esprit.Layer (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class Layer
    {
        public string Name { get; set; } = "";

        public bool Visible { get; set; } = true;

        /// <summary>The document whose Layers hold it.</summary>
        [NotSaved]
        public Document Document { get; set; }
    }
}
