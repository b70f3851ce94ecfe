// Stand-in for the host API: EspritSolids.SolidEntity (a host object).
using System;
using System.Collections.Generic;

namespace EspritSolids
{
    public partial class SolidEntity : ISolidEntity
    {
        private static int _lastTag;
        private static readonly System.Collections.Generic.Dictionary<int, WeakReference> _byTag = new System.Collections.Generic.Dictionary<int, WeakReference>();

        /// <summary>Every entity gets a session-unique tag; its identity is its number within its body.</summary>
        public SolidEntity()
        {
            lock (_byTag) { Tag = ++_lastTag; _byTag[Tag] = new WeakReference(this); }
        }

        public int Tag { get; }

        public int Identity { get; set; }

        public virtual SolidEntityType Type { get; set; }

        public int Color { get; set; }

        internal static SolidEntity FromTag(int tag)
        {
            lock (_byTag) return _byTag.TryGetValue(tag, out var w) ? w.Target as SolidEntity : null;
        }
    }
}
