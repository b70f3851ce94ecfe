// Stand-in for the host API: an operation's name, parent and child operations, feature, rebuild
// state and inserted technologies. What only the host computes (feed and rapid lengths, the
// technology editor) answers plainly.
using System;
using System.Linq;
using EspritConstants;
using EspritTechnology;

namespace Esprit
{
    public partial class PartOperation : IPartOperation
    {
        public string Name { get; set; } = "";

        /// <summary>The operation this one is a child of (null: none).</summary>
        public PartOperation Parent { get; set; }

        /// <summary>The feature the operation machines (null: none).</summary>
        public IFeature Feature { get; set; }

        [NotSaved]
        public int Count => Children().Length;

        [NotSaved]
        public PartOperation this[int Index] => Children()[Index - 1];

        private PartOperation[] Children() =>
            Owner == null ? new PartOperation[0] : Owner.GraphicsCollection.OfType<PartOperation>().Where(o => o.Parent == this).ToArray();

        [NotSaved]
        public object ComGraphicObject => this;

        /// <summary>1-based position in the document's graphics collection (0: not in a document).</summary>
        [NotSaved]
        public int GraphicsCollectionIndex => Owner == null ? 0 : Owner.GraphicsCollection.ToList().IndexOf(this) + 1;

        [NotSaved]
        public double LengthOfFeed => 0;

        [NotSaved]
        public double LengthOfRapid => 0;

        public bool NeedsRebuild { get; set; }

        public bool NeedsPartialRebuild { get; set; }

        public bool Rebuildable { get; set; } = true;

        public bool SuppressRebuildOnModify { get; set; }

        /// <summary>Shows the technology editor; the stand-in has none to show.</summary>
        public espGuiReturnVal EditTechnology() => default(espGuiReturnVal);

        public void FireProgrammableEvent() { }

        public void MakeDirty() => NeedsRebuild = true;

        public void Rebuild(bool ShowError = false)
        {
            NeedsRebuild = false;
            NeedsPartialRebuild = false;
        }

        public void PartialRebuild() => NeedsPartialRebuild = false;

        /// <summary>Inserts a technology before the 1-based index (at the end when past it).</summary>
        public void InsertTechnology(int Index, ITechnology technology) =>
            _insertedTechnologies.Insert(Math.Max(0, Math.Min(_insertedTechnologies.Count, Index - 1)), technology);

        /// <summary>Removes the inserted technology at a 1-based index.</summary>
        public void RemoveInsertTechnology(int Index) => _insertedTechnologies.RemoveAt(Index - 1);
    }
}
